' Loads workstation settings and shared clinic configuration into module-level state. Server
' values come from the local INI file, and defaults for user and password are written back. The
' server share is connected only for a remote name, then two logo bitmaps are loaded. Next it
' reads the first row of the config table and the active profile names, then the printer settings.
' Order matters: ServerName must be set before the SMB connection and logo paths, and DataSRC
' before any query.
Imports System.IO

Partial Module PublicVar

    Private Sub LoadPublicVarBackground()

        ' Serveur
        ServerName = If(String.IsNullOrWhiteSpace(ReadINI(LocalINI, "ConStr", "ServerName")), "Server", ReadINI(LocalINI, "ConStr", "ServerName"))
        ServerUser = If(String.IsNullOrWhiteSpace(ReadINI(LocalINI, "ConStr", "ServerUser")), "gdent", ReadINI(LocalINI, "ConStr", "ServerUser"))
        ServerPwd = If(String.IsNullOrWhiteSpace(ReadINI(LocalINI, "ConStr", "ServerPwd")), "YOUR_SERVER_PASSWORD", ReadINI(LocalINI, "ConStr", "ServerPwd"))

        ' Only user and password defaults are written back; the server, database and instance
        ' defaults are reapplied on every load instead.
        If String.IsNullOrWhiteSpace(ReadINI(LocalINI, "ConStr", "ServerUser")) Then
            WriteINI(LocalINI, "ConStr", "ServerUser", "gdent")
        End If

        If String.IsNullOrWhiteSpace(ReadINI(LocalINI, "ConStr", "ServerPwd")) Then
            WriteINI(LocalINI, "ConStr", "ServerPwd", "YOUR_SERVER_PASSWORD")
        End If

        ' Skips the share connection for the default "Server" and for the local names localhost
        ' and ".".
        If ServerName <> "Server" AndAlso ServerName <> "localhost" AndAlso ServerName <> "." AndAlso Not String.IsNullOrWhiteSpace(ServerName) Then
            ConnecterServeurSMB(Convert.ToString(ServerName))
        End If

        DBName = If(String.IsNullOrWhiteSpace(ReadINI(LocalINI, "ConStr", "DB")), "G5", ReadINI(LocalINI, "ConStr", "DB"))
        Instance = If(String.IsNullOrWhiteSpace(ReadINI(LocalINI, "ConStr", "Inst")), "SQLEXPRESS", ReadINI(LocalINI, "ConStr", "Inst"))

        ' An already assigned DataSRC is kept, so a connection string set earlier takes precedence
        ' over the built one.
        If String.IsNullOrWhiteSpace(DataSRC) Then
            DataSRC = GetLocalDbConnectionString()
        End If

        ' Disposing the previous bitmap first keeps repeated loads from piling up GDI handles.
        If Logo IsNot Nothing Then
            Logo.Dispose()
            Logo = Nothing
        End If
        Try
            ' Charger le logo
            Dim logoPath As String = Application.StartupPath & "\logo.png"
            ' The startup folder is tried first, then the server share.
            If Not File.Exists(logoPath) Then
                logoPath = "\\" & ServerName & "\FENNEDEX\logo.png"
            End If

            If File.Exists(logoPath) Then
                ' Copying into a new Bitmap lets the Using release the file lock held by
                ' Image.FromFile.
                Using img As Image = Image.FromFile(logoPath)
                    Logo = New Bitmap(img)
                End Using
            Else
                Logo = New Bitmap(128, 128)
                Using g As Graphics = Graphics.FromImage(Logo)
                    g.Clear(Color.White)
                End Using
            End If
        Catch
            ' Fallback : créer un bitmap blanc
            Logo = New Bitmap(128, 128)
            Using g As Graphics = Graphics.FromImage(Logo)
                g.Clear(Color.White)
            End Using
        End Try

        ' Config
        Using ConnConfig As New Data.SqlClient.SqlConnection(DataSRC)
            ' This connection stays open while the profile query below opens a second one.
            ConnConfig.Open()
            Using CmdConfig As New Data.SqlClient.SqlCommand("SELECT * FROM config", ConnConfig)
                Using dR As Data.SqlClient.SqlDataReader = CmdConfig.ExecuteReader()
                    If dR.HasRows Then
                        ' Only the first row is used and columns are read by position, so the
                        ' table's column order must not change.
                        If dR.Read Then
                            InfosDr = If(IsDBNull(dR.Item(1)), "", dR.Item(1).ToString)
                            InfosSuite = If(IsDBNull(dR.Item(2)), "", dR.Item(2).ToString)
                            IdClinic = If(IsDBNull(dR.Item(23)), "", Val(dR.Item(23).ToString))
                            Foot = If(IsDBNull(dR.Item(24)), "", dR.Item(24).ToString)
                            Ville = If(IsDBNull(dR.Item(25)), "", dR.Item(25).ToString)
                            ' Address list of FrmInfoPat: the communes of the clinic's wilaya.
                            GetListOfCommune(Val(GetWilayaIdByName(Ville)))
                            ' Some flags are true on "1" and others on "0"; a DBNull column gives
                            ' "" and leaves both kinds false.
                            LockCaisse = (dR.Item(18).ToString = "1")
                            LockModifVers = dR.Item(20).ToString = "0"
                            LockRDV = dR.Item(11).ToString = "1"
                            LockHistomed = dR.Item(12).ToString = "1"
                            LockNum = dR.Item(13).ToString = "0"
                            LockVS = dR.Item(14).ToString = "0"
                            LockVP = dR.Item(15).ToString = "0"
                            LockVC = dR.Item(16).ToString = "0"
                            LockVO = dR.Item(17).ToString = "0"
                            LogoH = If(IsDBNull(dR.Item(27)), 0, Convert.ToInt32(dR.Item(27)))
                            LogoW = If(IsDBNull(dR.Item(26)), 0, Convert.ToInt32(dR.Item(26)))
                            BackCaisse = If(IsDBNull(dR.Item(21)), False, dR.Item(21).ToString = "1")
                            ' Only an exact 1 yields 1; for example 2 becomes 0.
                            OrdoPers = If(IsDBNull(dR.Item(28)), 0, If(Convert.ToInt32(dR.Item(28)) = 1, 1, 0))
                            ' The confirmed-appointment color comes from the INI, not the
                            ' database; a missing value gives 0.
                            ClrRDV = Val(ReadINI(LocalINI, "RDV", "ColorConfirm"))
                        End If
                    End If
                End Using
            End Using

            ' Liste pour G5Traitement
            ListMeds.Clear()
            ' ListMeds is cleared just above, so reloading does not duplicate names.
            Dim Req As String = "SELECT nom FROM Profils WHERE (type = 1 OR type = 2) AND active = 1 ORDER BY nom"
            Using cn As New Data.SqlClient.SqlConnection(DataSRC)
                cn.Open()
                Using CmdMed As New Data.SqlClient.SqlCommand(Req, cn)
                    Using dR As Data.SqlClient.SqlDataReader = CmdMed.ExecuteReader()
                        While dR.Read
                            ListMeds.Add(dR.Item("nom").ToString)
                        End While
                    End Using
                End Using
            End Using
        End Using

        ' Printing
        A4Printer = ReadINI(LocalINI, "Print", "A4")
        ' Printer names and margins stay raw strings; only TKType is converted, with Val giving 0
        ' when empty.
        A5Printer = ReadINI(LocalINI, "Print", "A5")
        A5MrgTop = ReadINI(LocalINI, "Print", "A5MrgTop")
        A5MrgLeft = ReadINI(LocalINI, "Print", "A5MrgLeft")
        TKPrinter = ReadINI(LocalINI, "Print", "TK")
        TkMrgTop = ReadINI(LocalINI, "Print", "TKMrgTop")
        TKMrgLeft = ReadINI(LocalINI, "Print", "TKMrgLeft")
        CBPrinter = ReadINI(LocalINI, "Print", "CB")
        TKType = Val(ReadINI(LocalINI, "Print", "TKType"))

        ' Unlike Logo, this image comes only from the server share, never the startup folder.
        Dim logoServeurPath As String = "\\" & ServerName & "\Fennedex\logo.png"

        If ImgLogo IsNot Nothing Then
            ImgLogo.Dispose()
            ImgLogo = Nothing
        End If

        If File.Exists(logoServeurPath) Then
            ' Reading all bytes first avoids holding the network file open, and the copied Bitmap
            ' no longer needs the stream.
            Using ms As New MemoryStream(File.ReadAllBytes(logoServeurPath))
                Using img As Image = Image.FromStream(ms)
                    ImgLogo = New Bitmap(img)
                End Using
            End Using
        Else
            ' This fallback is 200 by 200 and, unlike Logo's, sits outside any Try, so a failed
            ' read propagates.
            ImgLogo = New Bitmap(200, 200)
            Using gr As Graphics = Graphics.FromImage(ImgLogo)
                gr.Clear(Color.White)
            End Using
        End If

    End Sub

End Module
