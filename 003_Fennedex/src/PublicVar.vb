' Holds the program-wide shared state and the helpers that find and start a local SQL Server
' database. The shared state covers connection strings, shared ADO.NET objects, printer and layout
' settings, user and patient context, fonts and formats. DataSRC is computed once, when the module
' is first touched, by GetLocalDbConnectionString. That function picks a LocalDB or SQLEXPRESS
' data source from registry probes and attaches the G5.mdf located by GetLocalMdfPath. The start,
' repair and permission routines run sqllocaldb, net, taskkill, cmd and icacls as hidden child
' processes, each inside an empty Catch, so a missing tool or failed command is ignored. Counting
' patients and capturing console output follow the same pattern of swallowing errors and returning
' a default.
Imports System.IO
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports MySqlConnector
Imports Microsoft.Win32
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Partial Module PublicVar

#Region "Champs"
    Public ServerName As Object
    Public ServerUser As String = "gdent"
    Public ServerPwd As String = "<PASSWORD>"
    Public Instance As Object
    Public DBName As Object
    ''' <summary>
    ''' Evaluated during module initialization, so the registry probes and file lookups run the
    ''' first time any member of this module is used. Moving the .mdf afterwards does not update
    ''' this value.
    ''' </summary>
    Public DataSRC As String = GetLocalDbConnectionString()
    ''' <summary>
    ''' Guard flag for AfficherAvertissementLicence, so the warning appears at most once per
    ''' process.
    ''' </summary>
    Public AvertissementLicenceAffiche As Boolean = False
    ''' <summary>
    ''' Targets the same server as MySQLSRC2, and both set a 999-second command timeout.
    ''' SslMode=Preferred uses TLS when the server offers it and falls back to plain connections
    ''' otherwise.
    ''' </summary>
    Public MySQLSRC As String = "Server=db.example;Port=3306;Database=g5db;User ID=<USER>; Password=<PASSWORD>; " &
                                " default command timeout=999;SslMode=Preferred"
    Public MySQLSRC2 As String = "Server=db.example;Port=3306;Database=g5db;User ID=<USER>;Password=<PASSWORD>;Default Command Timeout=999;SslMode=Preferred;"
    Public DataSRCAc As Object
    Public SSQL As Object
    ''' <summary>
    ''' Module-wide readers, connections and commands shared by every caller. A reader left open on
    ''' con or conQ blocks further commands on that connection unless MARS is enabled, so callers
    ''' must close readers before reusing them.
    ''' </summary>
    Public RD As SqlDataReader
    Public RDQ As SqlDataReader
    Public con As SqlConnection
    Public conQ As SqlConnection
    Public conAc As OleDbConnection
    Public CMD As SqlCommand
    Public cmdQ As SqlCommand
    Public CmdAc As OleDbCommand
    Public SSQLAc As Object
    Public Logo As Bitmap
    Public InfosDr As String
    Public InfosSuite As String
    Public Foot As Object
    Public ImgLogo As Image
    Public LogoH As Integer
    Public LogoW As Integer
    Public IdClinic As Object
    Public IdMed As Object
    Public MedAppToRDV As Object
    Public Ville As Object
    Public VilleID As Object
    Public UserName As Object
    Public UserType As Object
    ''' <summary>
    ''' Resolved once at module initialization: Config.ini sits next to the executable.
    ''' </summary>
    Public LocalINI As Object = Application.StartupPath & "\Config.ini"
    Public NumPatRDV As Object
    Public FromFrm As Object
    Public TORDV As Object
    Public VoIP As Object
    Public PatName As Object
    Public PatAge As Object
    Public PatPhone As Object
    Public NumPat As Object
    Public A4Printer As Object
    Public A5Printer As Object
    Public TKPrinter As Object
    Public CBPrinter As Object
    Public TkMrgTop As Object
    Public TKMrgLeft As Object
    Public A5MrgLeft As Object
    Public A5MrgTop As Object
    Public TKType As Object
    ''' <summary>
    ''' FDT and FDT2 give year-month-day order, which sorts and parses unambiguously in SQL
    ''' literals. fdt3 gives day-first order for display.
    ''' </summary>
    Public FDT2 As Object = "yyyy-MM-dd"
    Public FDT As Object = "yyyy-MM-dd"
    Public fdt3 As Object = "dd-MM-yyyy"
    Public LockRDV As Boolean
    Public LockCaisse As Boolean
    Public LockHistomed As Boolean
    Public LockModifVers As Boolean
    Public LockNum As Boolean
    Public LockVS As Boolean
    Public LockVP As Boolean
    Public LockVC As Boolean
    Public LockVO As Boolean
    ''' <summary>
    ''' A single ToolTip instance shared by every form that uses this module.
    ''' </summary>
    Public WithEvents myToolTip As New ToolTip()

    Public ListeVille As New List(Of String)
    Public Fnt12Bld As Font = New Font("Segoe UI", 12, FontStyle.Bold)
    Public Fnt12 As Font = New Font("Segoe UI", 12)
    Public Fnt10Bld As Font = New Font("Segoe UI", 10, FontStyle.Bold)
    Public Fnt10 As Font = New Font("Segoe UI", 10)
    Public IsDark As Boolean = False
    Public MedRDV As Object = ""
    ''' <summary>
    ''' Used with FrmT for amounts. For example, 1234567.8 formatted with "#,##0" and fr-FR gives 1
    ''' 234 568: rounded, no decimals, with a space-type group separator.
    ''' </summary>
    Public FormatSepM As System.Globalization.CultureInfo = Globalization.CultureInfo.GetCultureInfo("fr-FR")
    Public FrmT As String = "#,##0"
    Public BackCaisse As Boolean = False
    Public OrdoPers As Object
    Public ClrRDV As Integer
    Public ListMeds As List(Of String) = New List(Of String)
#End Region
#Region "Connexions reseau"
    ''' <summary>
    ''' Maps a remote share through mpr.dll and returns 0 on success or a Win32 error code
    ''' otherwise. SetLastError lets Marshal.GetLastWin32Error read the failure reason.
    ''' </summary>
    <DllImport("mpr.dll", EntryPoint:="WNetAddConnection2", CharSet:=CharSet.Auto, SetLastError:=True)>
    Private Function WNetAddConnection2(ByRef lpNetResource As NETRESOURCE,
                                        <MarshalAs(UnmanagedType.LPTStr)> lpPassword As String,
                                        <MarshalAs(UnmanagedType.LPTStr)> lpUserName As String,
                                        dwFlags As UInteger) As Integer
    End Function
    ''' <summary>
    ''' Drops a mapped connection by name. With fForce True, it closes the connection even when
    ''' files on it are still open.
    ''' </summary>
    <DllImport("mpr.dll", EntryPoint:="WNetCancelConnection2", CharSet:=CharSet.Auto, SetLastError:=True)>
    Private Function WNetCancelConnection2(<MarshalAs(UnmanagedType.LPTStr)> lpName As String,
                                           dwFlags As UInteger,
                                           fForce As Boolean) As Integer
    End Function
#End Region
#Region "Fonctions LocalDB"
    ''' <summary>
    ''' Retourne le chemin du fichier G5.mdf accessible pour la lecture.
    ''' Priorite: Application.StartupPath\DATA\G5.mdf, sinon Assembly.Location\DATA\G5.mdf,
    ''' sinon AppDomain.CurrentDomain.BaseDirectory\DATA\G5.mdf, puis G5.mdf dans ces dossiers.
    ''' Si rien n'est trouve, retourne le premier chemin logique
    ''' (Application.StartupPath\DATA\G5.mdf) pour conserver le comportement historique d'attachement.
    ''' </summary>
    Public Function GetLocalMdfPath() As String
        ' Base folders in priority order. Contains skips a folder already listed, so no folder is
        ' probed twice (the comparison is case-sensitive).
        Dim candidatesBase As New List(Of String)()
        Try
            ' Each source sits in its own Try, so one failing lookup does not prevent the others
            ' from being added.
            If Not String.IsNullOrWhiteSpace(Application.StartupPath) Then candidatesBase.Add(Application.StartupPath)
        Catch
        End Try
        Try
            Dim asmLoc = System.Reflection.Assembly.GetExecutingAssembly().Location
            If Not String.IsNullOrWhiteSpace(asmLoc) Then
                Dim asmDir = Path.GetDirectoryName(asmLoc)
                If Not String.IsNullOrWhiteSpace(asmDir) AndAlso Not candidatesBase.Contains(asmDir) Then candidatesBase.Add(asmDir)
            End If
        Catch
        End Try
        Try
            ' BaseDirectory normally ends with a separator; trimming it makes it comparable with
            ' the other entries in the Contains checks.
            Dim baseDir = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar)
            If Not String.IsNullOrWhiteSpace(baseDir) AndAlso Not candidatesBase.Contains(baseDir) Then candidatesBase.Add(baseDir)
        Catch
        End Try
        ' A) base\DATA\G5.mdf
        For Each base In candidatesBase
            ' Every base is tried with DATA before any base is tried without it. So a DATA\G5.mdf
            ' under the assembly folder wins over a G5.mdf directly in the startup folder.
            Dim p = Path.Combine(base, "DATA", "G5.mdf")
            If File.Exists(p) Then Return p
        Next
        ' B) base\G5.mdf
        For Each base In candidatesBase
            Dim p2 = Path.Combine(base, "G5.mdf")
            If File.Exists(p2) Then Return p2
        Next
        ' Returned even though no file exists here. The failure then surfaces when the connection
        ' tries to attach the file, not in this function.
        Return Path.Combine(Application.StartupPath, "DATA", "G5.mdf")
    End Function
    ''' <summary>
    ''' Retourne une chaine de connexion LocalDB ou SQLEXPRESS automatique
    ''' selon ce qui est installé sur le systeme.
    ''' </summary>
    Public Function GetLocalDbConnectionString() As String
        Dim mdfPath = GetLocalMdfPath()

        ' Decision table: LocalDB only gives LocalDB; SQLEXPRESS present, with or without LocalDB,
        ' gives SQLEXPRESS; neither gives LocalDB anyway. The SQLEXPRESS probe may run twice per
        ' call.
        If EstSqlLocalDbInstalle() AndAlso Not EstSqlServerExpressInstalle() Then
            ' The path is quoted so folders containing spaces attach correctly. Integrated
            ' Security connects as the current Windows account, which therefore needs access to
            ' the .mdf folder.
            Return "Data Source=(LocalDB)\MSSQLLocalDB;" &
                "AttachDbFilename=""" & mdfPath & """;" &
                "Integrated Security=True;Connect Timeout=15;"
        ElseIf EstSqlServerExpressInstalle() Then
            Return "Data Source=.\SQLEXPRESS;" &
                "AttachDbFilename=""" & mdfPath & """;" &
                "Integrated Security=True;Connect Timeout=15;"
        Else
            Return "Data Source=(LocalDB)\MSSQLLocalDB;" &
                "AttachDbFilename=""" & mdfPath & """;" &
                "Integrated Security=True;Connect Timeout=15;"
        End If
    End Function
    ''' <summary>
    ''' Affiche un avertissement concernant la licence d'utilisation
    ''' du logiciel FENNEDEX FREE, une seule fois au lancement.
    ''' </summary>
    Public Sub AfficherAvertissementLicence(Optional owner As IWin32Window = Nothing)

        If AvertissementLicenceAffiche Then
            Exit Sub
        End If

        ' Set before the dialog opens, so a second call made while the box is still displayed
        ' returns immediately.
        AvertissementLicenceAffiche = True

        Dim Titre As String = "AVERTISSEMENT – LICENCE D’UTILISATION"

        Dim Message As String =
"⚠️ AVERTISSEMENT – LICENCE D’UTILISATION" & vbCrLf & vbCrLf &
"Le logiciel FENNEDEX FREE est mis gratuitement à la disposition de ses utilisateurs." & vbCrLf & vbCrLf &
"Il est strictement interdit de vendre, revendre, commercialiser, louer ou distribuer ce logiciel à titre payant, sous quelque forme que ce soit, sans l'autorisation écrite préalable de VELORIS EDITIONS." & vbCrLf & vbCrLf &
"Toute utilisation commerciale non autorisée constitue une violation des conditions d'utilisation du logiciel." & vbCrLf & vbCrLf &
"FENNEDEX FREE est et restera gratuit." & vbCrLf & vbCrLf &
"Pour toute information, demande d'autorisation ou assistance, veuillez contacter :" & vbCrLf & vbCrLf &
"VELORIS EDITIONS" & vbCrLf &
"📞 0000 000 000"

        ' With an owner, the message box is modal to that window instead of being free-floating.
        If owner IsNot Nothing Then
            MessageBox.Show(owner, Message, Titre,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
        Else
            MessageBox.Show(Message, Titre,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
        End If

    End Sub
    ''' <summary>
    ''' Verifie la presence de Microsoft SQL Server Express via le registre.
    ''' Plus rapide que de tenter une connexion a chaque lancement.
    ''' </summary>
    Public Function EstSqlServerExpressInstalle() As Boolean
        Try
            ' Three probes in order: the SQLEXPRESS service key, then InstalledInstances under the
            ' native and the WOW6432Node SQL Server keys. The first match returns True.
            Using k As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(
                "SYSTEM\CurrentControlSet\Services\MSSQL$SQLEXPRESS")
                If k IsNot Nothing Then Return True
            End Using
            Using k2 As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(
                "SOFTWARE\Microsoft\Microsoft SQL Server")
                If k2 IsNot Nothing Then
                    ' TryCast yields Nothing when the value is missing or is not a multi-string,
                    ' which the next check treats as no instance.
                    Dim instances As String() = TryCast(k2.GetValue("InstalledInstances"), String())
                    If instances IsNot Nothing AndAlso
                       instances.Contains("SQLEXPRESS", StringComparer.OrdinalIgnoreCase) Then
                        Return True
                    End If
                End If
            End Using
            Using k3 As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(
                "SOFTWARE\WOW6432Node\Microsoft\Microsoft SQL Server")
                If k3 IsNot Nothing Then
                    Dim instances As String() = TryCast(k3.GetValue("InstalledInstances"), String())
                    If instances IsNot Nothing AndAlso
                       instances.Contains("SQLEXPRESS", StringComparer.OrdinalIgnoreCase) Then
                        Return True
                    End If
                End If
            End Using
        Catch
        End Try
        ' Reached when no probe matched, or when a registry access threw. Both cases are reported
        ' as not installed.
        Return False
    End Function
    ''' <summary>
    ''' Retourne le nombre de patients dans la base (0 en cas d'erreur).
    ''' </summary>
    Public Function GetNombrePatients() As Integer
        Try
            ' Opens its own short-lived connection on DataSRC instead of the shared con, so it
            ' does not disturb a reader open elsewhere.
            Using cnn As New SqlConnection(PublicVar.DataSRC)
                cnn.Open()
                Using cmd As New SqlCommand("SELECT COUNT(*) FROM Patient", cnn)
                    ' COUNT(*) returns one row with one column; the Nothing and DBNull checks only
                    ' guard the conversion.
                    Dim r = cmd.ExecuteScalar()
                    If r IsNot Nothing AndAlso Not IsDBNull(r) Then
                        Return Convert.ToInt32(r)
                    End If
                End Using
            End Using
        Catch ex As Exception
        End Try
        ' Any failure lands here, such as a missing server, a failed attach or a missing Patient
        ' table. So 0 means either an empty table or an unreachable database.
        Return 0
    End Function
    ''' <summary>
    ''' Verifie si la table Patient ne contient aucun patient.
    ''' </summary>
    Public Function TablePatientEstVide() As Boolean
        ' Because errors map to 0 in GetNombrePatients, this also returns True when the database
        ' cannot be opened.
        Return GetNombrePatients() = 0
    End Function
    ''' <summary>
    ''' Verifie la presence de SQL Server Express LocalDB via registre et fichiers.
    ''' </summary>
    Public Function EstSqlLocalDbInstalle() As Boolean
        Try
            ' Installed Versions counts only when it has at least one subkey. The parent key
            ' checked next also passes alone, so any existing Local DB key is enough.
            Using k As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(
                "SOFTWARE\Microsoft\Microsoft SQL Server Local DB\Installed Versions")
                If k IsNot Nothing AndAlso k.SubKeyCount > 0 Then Return True
            End Using
            Using k2 As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(
                "SOFTWARE\Microsoft\Microsoft SQL Server Local DB")
                If k2 IsNot Nothing Then Return True
            End Using
            ' Same two checks under WOW6432Node, for registrations written by 32-bit installers.
            Using k3 As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(
                "SOFTWARE\WOW6432Node\Microsoft\Microsoft SQL Server Local DB\Installed Versions")
                If k3 IsNot Nothing AndAlso k3.SubKeyCount > 0 Then Return True
            End Using
            Using k4 As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(
                "SOFTWARE\WOW6432Node\Microsoft\Microsoft SQL Server Local DB")
                If k4 IsNot Nothing Then Return True
            End Using
            ' Last resort: a recursive search for SqlLocalDB.exe under both Program Files folders.
            ' An exception in any subfolder falls to the Catch and yields False.
            Dim pf As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles),
                                            "Microsoft SQL Server")
            If Directory.Exists(pf) Then
                Dim found = Directory.GetFiles(pf, "SqlLocalDB.exe", SearchOption.AllDirectories)
                If found.Length > 0 Then Return True
            End If
            Dim pf86 As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86),
                                              "Microsoft SQL Server")
            If Directory.Exists(pf86) Then
                Dim found = Directory.GetFiles(pf86, "SqlLocalDB.exe", SearchOption.AllDirectories)
                If found.Length > 0 Then Return True
            End If
        Catch
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Trouve le chemin complet de sqllocaldb.exe. Retourne "sqllocaldb.exe" (PATH)
    ''' si introuvable, Process.Start lancera alors normalement.
    ''' </summary>
    Public Function TrouverSqlLocalDbExe() As String
        Try
            Dim pfx As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles),
                                             "Microsoft SQL Server")
            If Directory.Exists(pfx) Then
                Dim res = Directory.GetFiles(pfx, "SqlLocalDB.exe", SearchOption.AllDirectories)
                ' res(0) is whichever match GetFiles lists first; the API does not define an order
                ' when several versions are installed.
                If res.Length > 0 Then Return res(0)
            End If
            Dim pf86 As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86),
                                              "Microsoft SQL Server")
            If Directory.Exists(pf86) Then
                Dim res86 = Directory.GetFiles(pf86, "SqlLocalDB.exe", SearchOption.AllDirectories)
                If res86.Length > 0 Then Return res86(0)
            End If
        Catch
        End Try
        ' A bare file name. With UseShellExecute False, Process.Start resolves it through the PATH
        ' search, or throws if it is not found.
        Return "sqllocaldb.exe"
    End Function
    ''' <summary>
    ''' Demarre l'instance LocalDB MSSQLLocalDB et la cree si absente.
    ''' ProcessWindowStyle.Hidden empeche le flash de la fenetre console.
    ''' Utilise WaitForExit pour attendre la fin des commandes
    ''' avant de tenter de se connecter.
    ''' Tolerant : ignore silencieusement si sqllocaldb est introuvable ou echoue.
    ''' </summary>
    Public Sub AssurerSqlLocalDbDemarre()
        ' Resolved once and reused for all three commands below.
        Dim sqllocaldb As String = TrouverSqlLocalDbExe()
        ' Start is tried first. The create and second start below always run as well, even after a
        ' successful start, and their failures are swallowed.
        Try
            Dim psi As New ProcessStartInfo(sqllocaldb, "start MSSQLLocalDB")
            psi.CreateNoWindow = True
            psi.UseShellExecute = False
            psi.WindowStyle = ProcessWindowStyle.Hidden
            Using p As Process = Process.Start(psi)
                ' Waits at most 4 seconds. If the tool is still running, the method moves on
                ' without it having finished.
                p.WaitForExit(4000)
            End Using
        Catch
        End Try
        Try
            Dim psi As New ProcessStartInfo(sqllocaldb, "create MSSQLLocalDB")
            psi.CreateNoWindow = True
            psi.UseShellExecute = False
            psi.WindowStyle = ProcessWindowStyle.Hidden
            Using p As Process = Process.Start(psi)
                p.WaitForExit(4000)
            End Using
            Dim psi2 As New ProcessStartInfo(sqllocaldb, "start MSSQLLocalDB")
            psi2.CreateNoWindow = True
            psi2.UseShellExecute = False
            psi2.WindowStyle = ProcessWindowStyle.Hidden
            Using p2 As Process = Process.Start(psi2)
                p2.WaitForExit(4000)
            End Using
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Demarre l'instance LocalDB FENNEDEX et la cree si absente.
    ''' Tolerant.
    ''' </summary>
    Public Sub AssurerInstanceGdent5Existe()
        Dim sqllocaldb As String = TrouverSqlLocalDbExe()
        Try
            ' Same start, create, start sequence as AssurerSqlLocalDbDemarre, for a separately
            ' named instance, with a 3-second first wait.
            Dim psi As New ProcessStartInfo(sqllocaldb, "start FENNEDEX")
            psi.CreateNoWindow = True
            psi.UseShellExecute = False
            psi.WindowStyle = ProcessWindowStyle.Hidden
            Using p As Process = Process.Start(psi)
                p.WaitForExit(3000)
            End Using
        Catch
        End Try
        Try
            Dim psi As New ProcessStartInfo(sqllocaldb, "create FENNEDEX")
            psi.CreateNoWindow = True
            psi.UseShellExecute = False
            psi.WindowStyle = ProcessWindowStyle.Hidden
            Using p As Process = Process.Start(psi)
                p.WaitForExit(4000)
            End Using
            Dim psi2 As New ProcessStartInfo(sqllocaldb, "start FENNEDEX")
            psi2.CreateNoWindow = True
            psi2.UseShellExecute = False
            psi2.WindowStyle = ProcessWindowStyle.Hidden
            Using p2 As Process = Process.Start(psi2)
                p2.WaitForExit(4000)
            End Using
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Reparation automatique en cas d'erreur LocalDB (ex: 5120).
    ''' 1. taskkill forcer sqlservr.exe (debloque les fichiers verrouilles)
    ''' 2. stop MSSQLLocalDB -k (arret force de l'instance)
    ''' 3. delete MSSQLLocalDB (suppression de l'instance corrompue)
    ''' 4. rd /s du dossier physique (nettoyage total)
    ''' 5. create + start MSSQLLocalDB
    ''' 6. creation et demarrage de l'instance FENNEDEX
    ''' </summary>
    Public Sub ReparerEtRecreerLocalDb()
        ' Etape 1 : tuer tous les processus sqlservr.exe
        Dim sqllocaldb As String = TrouverSqlLocalDbExe()
        Try
            ' Kills every sqlservr.exe process the current user is allowed to terminate. This
            ' frees locked .mdf/.ldf files but can stop other SQL Server instances too.
            Dim psi As New ProcessStartInfo("taskkill.exe", "/f /im sqlservr.exe")
            psi.CreateNoWindow = True
            psi.UseShellExecute = False
            psi.WindowStyle = ProcessWindowStyle.Hidden
            Using p As Process = Process.Start(psi)
                p.WaitForExit(2000)
            End Using
        Catch
        End Try
        ' Etape 2 : Arret force
        Try
            ' -k kills the instance without a clean shutdown, so it stops even if it is hung.
            Dim psi As New ProcessStartInfo(sqllocaldb, "stop MSSQLLocalDB -k")
            psi.CreateNoWindow = True
            psi.UseShellExecute = False
            psi.WindowStyle = ProcessWindowStyle.Hidden
            Using p As Process = Process.Start(psi)
                p.WaitForExit(3000)
            End Using
        Catch
        End Try
        ' Etape 3 : Suppression de l'instance
        Try
            Dim psi As New ProcessStartInfo(sqllocaldb, "delete MSSQLLocalDB")
            psi.CreateNoWindow = True
            psi.UseShellExecute = False
            psi.WindowStyle = ProcessWindowStyle.Hidden
            Using p As Process = Process.Start(psi)
                p.WaitForExit(3000)
            End Using
        Catch
        End Try
        ' Etape 4 : Suppression du dossier physique
        Try
            ' Deleting the folder only works after the process kill, stop and delete above;
            ' otherwise its files remain locked and rd fails silently.
            Dim instanceDir As String = Path.Combine(Environment.GetFolderPath(
                    Environment.SpecialFolder.LocalApplicationData),
                    "Microsoft\Microsoft SQL Server Local DB\Instances\MSSQLLocalDB")
            ' rd /s /q removes the whole tree without prompting. The path is quoted because
            ' LocalApplicationData can contain spaces.
            Dim psi As New ProcessStartInfo("cmd.exe", "/c rd /s /q """ & instanceDir & """")
            psi.CreateNoWindow = True
            psi.UseShellExecute = False
            psi.WindowStyle = ProcessWindowStyle.Hidden
            Using p As Process = Process.Start(psi)
                p.WaitForExit(3000)
            End Using
        Catch
        End Try
        ' Etape 5 : Recreation
        Try
            ' Recreation uses 5-second waits, longer than the earlier steps, because creating a
            ' fresh instance takes more time than stopping one.
            Dim psi As New ProcessStartInfo(sqllocaldb, "create MSSQLLocalDB")
            psi.CreateNoWindow = True
            psi.UseShellExecute = False
            psi.WindowStyle = ProcessWindowStyle.Hidden
            Using p As Process = Process.Start(psi)
                p.WaitForExit(5000)
            End Using
            Dim psi2 As New ProcessStartInfo(sqllocaldb, "start MSSQLLocalDB")
            psi2.CreateNoWindow = True
            psi2.UseShellExecute = False
            psi2.WindowStyle = ProcessWindowStyle.Hidden
            Using p2 As Process = Process.Start(psi2)
                p2.WaitForExit(5000)
            End Using
        Catch
        End Try
        ' Etape 6 : Creation de l'instance FENNEDEX
        AssurerInstanceGdent5Existe()
    End Sub
    ''' <summary>
    ''' Tente de demarrer le service MSSQL$SQLEXPRESS via "net start".
    ''' Silencieux, ignore toute erreur si SQL Server n'est pas installe.
    ''' </summary>
    Public Sub AssurerSqlExpressDemarre()
        Try
            ' Starting a Windows service requires administrator rights. Without them, or if the
            ' service is already running or absent, net returns an error that is ignored.
            Dim psi As New ProcessStartInfo("net.exe", "start ""MSSQL$SQLEXPRESS""")
            psi.CreateNoWindow = True
            psi.UseShellExecute = False
            psi.WindowStyle = ProcessWindowStyle.Hidden
            Using p As Process = Process.Start(psi)
                p.WaitForExit(4000)
            End Using
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Corrige les ACL du dossier parent du .mdf via icacls.
    ''' Donne un controle total a l'utilisateur courant (par son SID) de maniere
    ''' recursive (/T), ce qui permet a SQL Server LocalDB de creer un
    ''' fichier .ldf de log sans erreur 5120.
    ''' </summary>
    Public Sub CorrigerPermissionsDossierData(mdfPath As String)
        Try
            ' The folder holding the .mdf. Directory.Exists returns False for a Nothing path, so
            ' an empty argument does nothing.
            Dim dataDir As String = Path.GetDirectoryName(mdfPath)
            If Directory.Exists(dataDir) Then
                Dim psi As New ProcessStartInfo("icacls.exe",
                    """" & dataDir & """ /grant *" & System.Security.Principal.WindowsIdentity.GetCurrent().User.Value & ":(OI)(CI)F /T /Q")
                psi.CreateNoWindow = True
                psi.UseShellExecute = False
                psi.WindowStyle = ProcessWindowStyle.Hidden
                Using p As Process = Process.Start(psi)
                    p.WaitForExit(3000)
                End Using
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Verifie si un processus sqlservr.exe est encore en cours d'execution.
    ''' </summary>
    Public Function EstProcessusSqlEnCours() As Boolean
        Try
            ' The name is given without .exe and matches the processes of any SQL Server instance,
            ' not only LocalDB.
            Dim procs = Process.GetProcessesByName("sqlservr")
            Return procs IsNot Nothing AndAlso procs.Length > 0
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Execute une commande CLI avec capture de sortie standard.
    ''' Retourne le texte de la sortie (stdout + stderr) ou le message d'erreur si echec.
    ''' </summary>
    Public Function ExecuterCommandeConsole(cmd As String, args As String, Optional timeoutMs As Integer = 5000) As String
        Try
            Dim psi As New ProcessStartInfo(cmd, args)
            psi.CreateNoWindow = True
            psi.UseShellExecute = False
            psi.RedirectStandardOutput = True
            psi.RedirectStandardError = True
            psi.WindowStyle = ProcessWindowStyle.Hidden
            Using p As Process = Process.Start(psi)
                ' Stderr is read asynchronously while stdout is read synchronously. Reading both
                ' synchronously can deadlock when the child fills the stderr pipe buffer while
                ' waiting on stdout.
                Dim errTache = p.StandardError.ReadToEndAsync()
                Dim sortieStd As String = p.StandardOutput.ReadToEnd()
                Dim sortieErr As String = errTache.Result
                ' The timeout only limits this final wait: ReadToEnd above has no timeout and
                ' blocks until the child closes stdout.
                p.WaitForExit(timeoutMs)
                Dim resultat As String = ""
                If Not String.IsNullOrWhiteSpace(sortieStd) Then
                    resultat &= sortieStd.Trim()
                End If
                If Not String.IsNullOrWhiteSpace(sortieErr) Then
                    If resultat.Length > 0 Then resultat &= vbCrLf
                    ' Example: stdout "ok" and stderr "warn" give "ok", a line break, then
                    ' "[STDERR: warn]".
                    resultat &= "[STDERR: " & sortieErr.Trim() & "]"
                End If
                ' When both streams are empty or whitespace, the fixed placeholder text is
                ' returned instead of an empty string.
                Return If(String.IsNullOrWhiteSpace(resultat), "(Aucune réponse)", resultat)
            End Using
        Catch ex As Exception
            ' A launch failure, such as an executable not found, comes back as text too. Callers
            ' can only tell it apart from real output by its "(Erreur" prefix.
            Return "(Erreur exécution : " & ex.Message & ")"
        End Try
    End Function
#End Region
End Module
