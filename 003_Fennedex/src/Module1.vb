' Shared helpers for a Windows Forms front end over SQL Server. Most read helpers go through Conn
' or ConnParam, which close the previous shared reader RD and connection con, open a new
' connection and leave RD before its first row for the caller to Read. Write helpers such as
' SaveFact, SaveActe and DelPatAtt instead open their own Using connection and dispose it at once.
' Because RD, con, CMD and SSQL are shared, a reader helper called while another helper's RD is
' still being read closes that reader. Pricing picks a tariff column by matching the patient's
' group against the Conv table and falls back to Tarif0. Other routines clip controls to rounded
' regions, export Word files to PDF, append lines to text files on a server share, render SQL with
' its parameter values, and draw QR codes.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Drawing.Printing
Imports System.Text.Json
Imports System.Net.Http
Imports ZXing
Imports System.Threading
Imports Word = Microsoft.Office.Interop.Word
Imports QRCoder
Imports System.Runtime.InteropServices
Module Module1
    ' ─────────────────────────────────────────────────────────────────────────────
    ' TESTER CONNEXION
    ' ─────────────────────────────────────────────────────────────────────────────
    Public Function TesterConnexion(src As Object) As Boolean
        ' Returns only the Boolean from TesterConnexionAvecDiagnostic and drops its diagnostic
        ' text; Convert.ToString turns a Nothing source into an empty string.
        Dim err As String = ""
        Return TesterConnexionAvecDiagnostic(Convert.ToString(src), err)
    End Function
    ' CONNEXION AVEC LECTURE
    Public Function Conn(ByVal src As String, ByVal SSQL As String) As Boolean
        ' Closes any open shared reader and connection first, because a connection can carry only
        ' one open reader and the shared fields are reused by every caller. On success con stays
        ' open and RD is unread, so the caller must call Read before using any column.
        Try
            ' Disposer proprement l'ancien datareader et la connexion
            If RD IsNot Nothing AndAlso Not RD.IsClosed Then RD.Close()
            If con IsNot Nothing AndAlso con.State = ConnectionState.Open Then con.Close()

            con = New SqlConnection(src)
            con.Open()
            CMD = New SqlCommand(SSQL, con)
            RD = CMD.ExecuteReader()
            Return True
        Catch ex As Exception
            If con IsNot Nothing Then con.Close()
            ' On failure the new connection is closed and the original exception is rethrown, so
            ' callers of Conn see the error. ConnParam returns False instead.
            Throw
        End Try
    End Function
    ' CONNEXION SANS LECTURE
    Public Sub ConnQ(ByVal src As String, ByVal SSQL As String)
        ' Uses local connection and command objects that hide the shared con and CMD, so the
        ' shared reader is left alone. If opening or executing fails, the exception is caught and
        ' the sub returns with nothing reported.
        Try
            Using con As New SqlConnection(src)
                Using CMD As New SqlCommand(SSQL, con)
                    con.Open()
                    CMD.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
        End Try
    End Sub
    ' COONNEXION POUR AJOUT EN LOT
    Public Sub ConnDT(ByVal src As String, ByVal SSQL As String)
        ' Opens the shared con and prepares CMD with the given text but does not execute it; the
        ' caller runs or extends CMD. An error leaves con closed or half-built, and nothing is
        ' reported.
        Try
            ' Fermer si ouverte
            If con IsNot Nothing AndAlso con.State = ConnectionState.Open Then con.Close()
            con = New SqlConnection(src)
            CMD = New SqlCommand(SSQL, con)
            con.Open()
        Catch ex As Exception
        End Try
    End Sub
    'CONN ACCESS
    Public Sub ConnAc(ByVal src As String, ByVal SSQL As String)
        src = src + ";Jet OLEDB:Database Password=motdepasse;"
        ' Opens the OLE DB connection at once and prepares CmdAc without running it. There is no
        ' Try, so connection errors reach the caller.
        conAc = New OleDb.OleDbConnection(src)
        CmdAc = New OleDb.OleDbCommand(SSQL, conAc)
        conAc.Open()

    End Sub
    'Replace '
    Public Function ReplaceC(ByVal V As String) As String
        ' Trims the text and doubles each single quote so it can sit inside a SQL string literal,
        ' e.g. "l'os" becomes "l''os".
        V = Trim(V)
        Dim res As String
        res = Replace(V, "'", "''")
        Return res

    End Function

    'Fonction Solde Patient
    Public Function SoldePat(ByVal pat) As Double
        ' Sums the Reste amounts of every CoutVersReste row joined to this patient's Soins rows.
        ' GROUP BY codep gives at most one row, and column 1 holds the sum.
        Dim SOLDE As Double = 0

        Dim ssql As String
        ssql = "SELECT        dbo.Soins.codep, SUM(dbo.CoutVersReste.Reste) AS Totelrest
                    FROM            dbo.CoutVersReste INNER JOIN
                    dbo.Soins ON dbo.CoutVersReste.num0 = dbo.Soins.num AND dbo.CoutVersReste.codep = dbo.Soins.codep
                    where soins.codep=" & Val(pat) & "
                    GROUP BY dbo.Soins.codep"
        Conn(DataSRC, ssql)
        ' When the patient has no matching rows, Read returns False, HasRows is False and the
        ' balance stays 0.
        RD.Read()
        If RD.HasRows Then
            SOLDE = Val(RD.Item(1).ToString)
        End If
        Return SOLDE
    End Function

    ' Button Arrondir
    Public Sub RoundButton(ByVal btn As Button)

        'button   
        btn.FlatStyle = FlatStyle.Flat
        ' Flat style with no border lets the clipped region below form the visible outline.
        ' Buttons whose trimmed text is "Enregistrer" get green; all others get blue.
        btn.FlatAppearance.BorderSize = 0
        btn.ForeColor = Color.Black
        btn.Cursor = Cursors.Hand
        btn.ForeColor = Color.White
        If Trim(btn.Text) = "Enregistrer" Then
            btn.BackColor = Color.LimeGreen
        Else
            btn.BackColor = Color.FromArgb(82, 156, 208)

        End If


        ' Traces a closed outline with arcs drawn in 10-pixel squares at the corners, joined by
        ' straight edges sized from the button's current Width and Height.
        Dim graphic_path As New System.Drawing.Drawing2D.GraphicsPath
        graphic_path.StartFigure()
        graphic_path.AddArc(New Rectangle(0, 0, 10, 10), 180, 90)
        graphic_path.AddLine(10, 0, btn.Width - 10, 0)
        graphic_path.AddArc(New Rectangle(btn.Width - 10, 0, 10, 10), -90, 90)
        graphic_path.AddLine(btn.Width, 20, btn.Width, btn.Height - 10)
        graphic_path.AddArc(New Rectangle(btn.Width - 15, btn.Height - 15, 15, 15), 0, 90)
        graphic_path.AddLine(btn.Width - 10, btn.Height, 10, btn.Height)
        graphic_path.AddArc(New Rectangle(0, btn.Height - 10, 10, 10), 90, 90)
        graphic_path.CloseFigure()
        ' Setting Region clips both drawing and mouse hits to the path, so the cut-off corners are
        ' neither painted nor clickable. The region reflects the size at the time of the call.
        btn.Region = New Region(graphic_path)
    End Sub
    'Form Arrondi
    Public Sub FormeroundCorners(ByVal obj As Form)
        ' Removes the window border, then clips the form to a rounded outline built from 40-pixel
        ' corner squares, which gives a 20-pixel radius. The region uses the form's size at call
        ' time.
        obj.FormBorderStyle = FormBorderStyle.None
        Dim graphic_path As New System.Drawing.Drawing2D.GraphicsPath
        graphic_path.StartFigure()
        graphic_path.AddArc(New Rectangle(0, 0, 40, 40), 180, 90)
        graphic_path.AddLine(40, 0, obj.Width - 40, 0)
        graphic_path.AddArc(New Rectangle(obj.Width - 40, 0, 40, 40), -90, 90)
        graphic_path.AddLine(obj.Width, 40, obj.Width, obj.Height - 40)
        graphic_path.AddArc(New Rectangle(obj.Width - 40, obj.Height - 40, 40, 40), 0, 90)
        graphic_path.AddLine(obj.Width - 40, obj.Height, 40, obj.Height)
        graphic_path.AddArc(New Rectangle(0, obj.Height - 40, 40, 40), 90, 90)
        graphic_path.CloseFigure()
        obj.Region = New Region(graphic_path)

    End Sub

    'Print to PDF
    Public Sub CtoPDF(ByVal filename As String)
        ' Opens the document in a new Word instance through COM interop and exports it as a PDF
        ' with the same path and a .pdf extension. For example, "a\b.docx" becomes "a\b.pdf", and
        ' an existing file of that name is overwritten by Word.
        Dim wdApp As Object
        Dim wdDoc As Object
        wdApp = New Microsoft.Office.Interop.Word.Application
        wdDoc = Nothing
        Try
            wdDoc = wdApp.Documents.Open(filename)
            Dim strPDF As String

            ' ChangeExtension replaces only the last extension, so "x.v1.docx" gives "x.v1.pdf".
            strPDF = CStr(System.IO.Path.ChangeExtension(filename, "pdf"))

            If Not (wdDoc Is Nothing) Then
                wdDoc.ExportAsFixedFormat(strPDF, _
                                Word.WdExportFormat.wdExportFormatPDF, False, _
                Word.WdExportOptimizeFor.wdExportOptimizeForOnScreen, _
                Word.WdExportRange.wdExportAllDocument, 0, 0, _
                Word.WdExportItem.wdExportDocumentContent, True, True, _
                Word.WdExportCreateBookmarks.wdExportCreateNoBookmarks, _
                True, True, False)
            End If
        Catch ex As Exception
        Finally
            ' Runs even when opening or exporting fails. The document is closed without saving and
            ' Word is quit, so no hidden Word process stays behind after each call.
            If Not (wdDoc Is Nothing) Then
                wdDoc.Close(False)
                wdDoc = Nothing
            End If
            If Not (wdApp Is Nothing) Then
                wdApp.Quit()
                wdApp = Nothing
            End If
        End Try
    End Sub

    'Fonction What ever
    Public Function PatExist(ByVal N) As Boolean
        ' True when a patient row exists whose code equals Val(N). Val reads leading digits only,
        ' so "12abc" checks code 12 and "abc" checks code 0.
        SSQL = "Select code from patient where code=" & Val(N)
        Conn(DataSRC, SSQL)

        RD.Read()
        PatExist = RD.HasRows
        con.Close()
    End Function

    'GET NEW FACT
    Public Function LoadNewFact()
        ' Returns the next invoice number for the current year. With no invoice yet this year, Max
        ' is NULL, NULL+1 stays NULL, Val of its empty text is 0, and the number becomes 1.
        SSQL = "Select Max(numf) +1 from fact where yearf=Year(GETDATE())"
        Conn(DataSRC, SSQL)
        RD.Read()
        LoadNewFact = Val(RD.Item(0).ToString)
        ' Replaces the zero produced by an empty year with 1, so numbering restarts at 1 each
        ' year.
        If LoadNewFact = 0 Then
            LoadNewFact = 1
        End If
    End Function
    'Save Fact
    Public Sub SaveFact(ByVal nf, ByVal dt, ByVal pat, ByVal ttc, ByVal nfact)
        ' The year is the client clock's year placed straight into the SQL text, while the other
        ' values go in as text parameters; SQL Server converts them to the column types on insert.
        Dim yearf = Year(Now)
        SSQL = "INSERT INTO Fact ( numf, yearf, datef, codep, ttc, factnum ) " & _
            " VALUES(@nf,'" & yearf & "',@dt,@pat,@ttc,@nfact)"
        Using con As New SqlConnection(DataSRC)
            con.Open()
            Using cmd As New SqlCommand(SSQL, con)
                ' TexteParam turns Nothing or DBNull into an empty string, so no parameter is ever
                ' sent as SQL NULL.
                cmd.Parameters.AddWithValue("@nf", TexteParam(nf))
                cmd.Parameters.AddWithValue("@dt", TexteParam(dt))
                cmd.Parameters.AddWithValue("@pat", TexteParam(pat))
                cmd.Parameters.AddWithValue("@ttc", TexteParam(ttc))
                cmd.Parameters.AddWithValue("@nfact", TexteParam(nfact))
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    'Function Replace
    Public Function Rep(ByVal T As String) As String
        ' Same trim and quote doubling as ReplaceC, written as one expression.
        Return Replace(Trim(T), "'", "''")
    End Function
    'Texte SQL
    Private Function SqlTexte(ByVal V As Object) As String
        If V Is Nothing OrElse IsDBNull(V) Then Return ""
        Return Replace(CStr(V), "'", "''")
    End Function
    'Texte pour paramètre SQL
    Private Function TexteParam(ByVal V As Object) As String
        ' Converts any value to a string for use as a SQL parameter, with Nothing and DBNull
        ' mapped to an empty string.
        If V Is Nothing OrElse IsDBNull(V) Then Return ""
        Return CStr(V)
    End Function
    ' CONNEXION AVEC LECTURE ET PARAMETRES (@p0, @p1, ...)
    Private Function ConnParam(ByVal src As String, ByVal SSQL As String, ByVal ParamArray valeurs() As Object) As Boolean
        ' Like Conn, but binds the extra arguments by position as @p0, @p1 and so on. The SQL text
        ' must use exactly those names in that order.
        Try
            If RD IsNot Nothing AndAlso Not RD.IsClosed Then RD.Close()
            If con IsNot Nothing AndAlso con.State = ConnectionState.Open Then con.Close()

            con = New SqlConnection(src)
            con.Open()
            CMD = New SqlCommand(SSQL, con)
            For i As Integer = 0 To valeurs.Length - 1
                ' A Nothing argument is sent as DBNull.Value, because a parameter whose value is
                ' Nothing is not sent to the server.
                CMD.Parameters.AddWithValue("@p" & i, If(valeurs(i), DBNull.Value))
            Next
            RD = CMD.ExecuteReader()
            Return True
        Catch ex As Exception
            If con IsNot Nothing Then con.Close()
            ' Returns False instead of rethrowing. Callers here ignore the result and go on to use
            ' RD.
            Return False
        End Try
    End Function
    Public Function RepINT(ByVal T As String) As Integer
        ' Strips spaces, commas and dots before converting, so "1 234,50" becomes "123450" and
        ' then 123450. Decimal digits are kept as integer digits, not rounded. Blank input gives
        ' 0.
        If String.IsNullOrWhiteSpace(T) Then
            Return 0
        End If
        Return CInt(T.Replace(" ", "").Replace(",", "").Replace(".", ""))
    End Function
    'GET RED ART PH
    Public Function GetRefArtPH(ByVal art)
        ' Returns the article's ref, or Nothing when no article matches or ref is NULL, since the
        ' function's Object result is never assigned then.
        SSQL = "Select ref from ArticlePH where art=@p0"
        ConnParam(DataSRC, SSQL, Trim(CStr(art)))
        RD.Read()
        If RD.HasRows AndAlso Not IsDBNull(RD(0)) Then
            GetRefArtPH = RD(0)
        End If
        con.Close()
    End Function
    'GET NUM ART PH
    Public Function GetNumArtPH(ByVal art)
        ' Returns the article's internal num by its code, or Nothing when it is not found or NULL.
        SSQL = "Select num from ArticlePH where art=@p0"
        ConnParam(DataSRC, SSQL, Trim(CStr(art)))
        RD.Read()
        If RD.HasRows AndAlso Not IsDBNull(RD(0)) Then
            GetNumArtPH = RD(0)
        End If
        con.Close()
    End Function
    'Stock Article PH
    Public Function GetArtPHEnStock(ByVal art)
        ' Returns the stock quantity of the article, or 0 when no row matches or the value is
        ' NULL.
        GetArtPHEnStock = 0
        SSQL = "SELECT ArticlePH.stock AS QteArtPH FROM ArticlePH Where ArticlePH.art=@p0 "
        ConnParam(DataSRC, SSQL, Trim(CStr(art)))
        RD.Read()
        If RD.HasRows AndAlso Not IsDBNull(RD(0)) Then
            GetArtPHEnStock = RD(0)
        End If
        con.Close()
    End Function
    'Cout Article PH
    Public Function GetArtPHCout(ByVal art) As Integer
        ' Returns the unit price as an Integer, or 0 when no row matches. CInt rounds halves to
        ' even, so 12.5 gives 12 and 13.5 gives 14.
        GetArtPHCout = 0
        SSQL = "Select pu from ArticlePH where art=@p0"
        ConnParam(DataSRC, SSQL, Trim(CStr(art)))
        RD.Read()
        If RD.HasRows AndAlso Not IsDBNull(RD(0)) Then
            ' CInt rounds halves to even, so 12.5 gives 12 and 13.5 gives 14.
            GetArtPHCout = CInt(RD(0))
        End If
        con.Close()
    End Function
    'Update ArticlePH
    Public Sub UpdateArticlePH(ByVal N)
        ' Overwrites the article's stock with DiffQTE from the matching UpdateStock row. If
        ' UpdateStock has no row for that num, the inner join matches nothing and the stock is
        ' unchanged.
        SSQL = " Update ArticlePH Set ArticlePH.stock = Updatestock.DiffQTE
                FROM  ArticlePH INNER JOIN UpdateStock ON ArticlePH.num = UpdateStock.num
                Where articleph.num=" & Val(N)
        Using con As New SqlConnection(DataSRC)
            con.Open()
            Using cmd As New SqlCommand(SSQL, con)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub
    'Tarif Soin
    Public Function TarifSoin(ByVal Soin As String, ByVal Pat As String) As Double
        ' Price of a treatment for a patient. It first tries the tariff tied to the patient's
        ' group, then falls back to the base Tarif0 of the treatment.
        Dim Prix As Double = 0
        ' The CASE compares the patient's groupe with ST1 to ST10 of Conv in order, and the first
        ' equal slot chooses tarif1 to tarif10. For example, groupe equal to ST3 selects tarif3,
        ' and no match selects tarif0. If Conv has several rows, the cross join gives one row per
        ' Conv row and only the first is read.
        SSQL = "
    SELECT
        CASE
            WHEN p.groupe = c.ST1  THEN l.tarif1
            WHEN p.groupe = c.ST2  THEN l.tarif2
            WHEN p.groupe = c.ST3  THEN l.tarif3
            WHEN p.groupe = c.ST4  THEN l.tarif4
            WHEN p.groupe = c.ST5  THEN l.tarif5
            WHEN p.groupe = c.ST6  THEN l.tarif6
            WHEN p.groupe = c.ST7  THEN l.tarif7
            WHEN p.groupe = c.ST8  THEN l.tarif8
            WHEN p.groupe = c.ST9  THEN l.tarif9
            WHEN p.groupe = c.ST10 THEN l.tarif10
            ELSE l.tarif0
        END AS Tarif
        FROM ListSoin l
        CROSS JOIN Conv c
        INNER JOIN Patient p ON p.code=@p0
        WHERE l.soin=@p1"

        ConnParam(DataSRC, SSQL, Trim(Pat), Trim(Soin))
        If RD.HasRows Then
            RD.Read()
            If Not IsDBNull(RD(0)) Then
                Prix = Val(RD(0).ToString)
                ' Jumps past the fallback query straight to the final Close when a non-NULL tariff
                ' was found.
                GoTo EndI
            End If
        End If
        con.Close()

        ' Reached when the patient or treatment gave no row, or the chosen tariff column was NULL.
        ' An unknown treatment leaves the price at 0.
        SSQL = "SELECT Tarif0 FROM ListSoin WHERE soin=@p0"
        ConnParam(DataSRC, SSQL, Trim(Soin))
        If RD.HasRows Then
            RD.Read()
            Prix = Val(RD(0).ToString)
        End If
EndI:
        con.Close()

        Return Prix
    End Function
    'Convert String to Int
    Public Function ValInt(ByVal T) As Integer
        ' Removes spaces, then converts only when IsNumeric accepts the text. "1 200" gives 1200
        ' and "abc" gives 0.
        ValInt = 0
        T = Replace(T, " ", "")
        If IsNumeric(T) Then
            ValInt = CInt(T)

        End If

    End Function
    'Convert String to Decimal
    Public Function ValDec(ByVal T)
        ' Replaces commas with dots and returns the resulting string, not a number. "12,5" is
        ' returned as "12.5".
        ValDec = 0
        T = Replace(T, ",", ".")
        ValDec = T

    End Function
    'Type Act
    Public Function TypeAct(ByVal T)
        ' Maps the act type codes "0" to "5" to their labels; any other value gives an empty
        ' string.
        TypeAct = ""
        Select Case T
            Case "0"
                TypeAct = "Soin"

            Case "1"
                TypeAct = "Prothèse"
            Case "2"
                TypeAct = "Chirurgie"
            Case "3"
                TypeAct = "ODF"
            Case "4"
                TypeAct = "Radiologie"
            Case "5"
                TypeAct = "Extra"
        End Select
    End Function
    'GET FIRST soin
    Public Function FirstSoin(ByVal Num0)
        ' Returns the treatment text of the soins row with that num, with quotes doubled by Rep so
        ' it can be put back into SQL text.
        FirstSoin = ""
        SSQL = "Select trt from soins where num=" & Val(Num0)
        Conn(DataSRC, SSQL)
        RD.Read()
        If Not IsDBNull(RD.Item(0)) Then
            FirstSoin = Rep(RD.Item(0))
        End If
    End Function

    'AJOUTER DES 30 minutes by nbr 
    Public Function GetHeure(ByVal NH) As DateTime
        ' Converts a count of 30-minute slots to a time of day. For 3 slots, 30 × 3 = 90 minutes,
        ' formatted "01:30" and parsed as 1:30.
        Dim slot As String = "00:30"
        Dim nSlot As Integer = CInt(NH)
        Dim slotTime As TimeSpan = TimeSpan.Parse(slot)
        ' The "hh" format takes only the hours part of the TimeSpan, so 48 slots (1440 minutes,
        ' one full day) give "00:00" and wrap to midnight.
        GetHeure = CDate(TimeSpan.FromMinutes(slotTime.TotalMinutes * nSlot).ToString("hh\:mm"))
    End Function

    'Cout Soin
    Public Function SoinCout(ByVal Soin As String, ByVal Pat As String) As Double
        ' Same two-step tariff lookup as TarifSoin: the group-specific tariff first, then Tarif0,
        ' and 0 when the treatment is unknown.
        Dim Prix As Double = 0

        ' Tarif ou Tarif0
        SSQL = "
    SELECT
        CASE
            WHEN p.groupe = c.ST1  THEN l.tarif1
            WHEN p.groupe = c.ST2  THEN l.tarif2
            WHEN p.groupe = c.ST3  THEN l.tarif3
            WHEN p.groupe = c.ST4  THEN l.tarif4
            WHEN p.groupe = c.ST5  THEN l.tarif5
            WHEN p.groupe = c.ST6  THEN l.tarif6
            WHEN p.groupe = c.ST7  THEN l.tarif7
            WHEN p.groupe = c.ST8  THEN l.tarif8
            WHEN p.groupe = c.ST9  THEN l.tarif9
            WHEN p.groupe = c.ST10 THEN l.tarif10
            ELSE l.tarif0
        END AS Tarif
        FROM ListSoin l
        CROSS JOIN Conv c
        INNER JOIN Patient p ON p.code=@p0
        WHERE l.soin=@p1"

        ConnParam(DataSRC, SSQL, Trim(Pat), Trim(Soin))
        If RD.HasRows Then
            RD.Read()
            If Not IsDBNull(RD(0)) Then
                Prix = Val(RD(0).ToString)
                GoTo EndI
            End If
        End If
        con.Close()

        SSQL = "SELECT Tarif0 FROM ListSoin WHERE soin=@p0"
        ConnParam(DataSRC, SSQL, Trim(Soin))
        If RD.HasRows Then
            RD.Read()
            Prix = Val(RD(0).ToString)
        End If
EndI:
        con.Close()
        Return Prix
    End Function
    'Delete function
    Public Sub SaveDeleted(ByVal Dtype, ByVal Dtext)
        ' Appends one line to a text file named after Dtype in the server's deleted folder. The
        ' file is created if missing, but the folder is not. Any IO error is caught and the line
        ' is lost without notice.
        Dim FilePath As String = "\\" & ServerName & "\fennedex\deleted\" & Dtype & ".txt"
        Try
            My.Computer.FileSystem.WriteAllText(FilePath, Dtext & Environment.NewLine, True)
        Catch ex As Exception
        End Try
    End Sub
    'SAVE ACTION
    Public Sub SaveSaved(ByVal Dtype, ByVal Dtext)
        ' Same append-one-line pattern as SaveDeleted, writing to the saves folder instead.
        Dim FilePath As String = "\\" & ServerName & "\fennedex\saves\" & Dtype & ".txt"
        Try
            My.Computer.FileSystem.WriteAllText(FilePath, Dtext & Environment.NewLine, True)
        Catch ex As Exception
        End Try
    End Sub
    'Is Printer instaalled
    Public Function IsPrinterInstalled(ByVal printerName As String) As Boolean
        ' Itérer sur les imprimantes installées
        For Each printer As String In PrinterSettings.InstalledPrinters
            ' Comparer les noms d'imprimantes (ignorer la casse)
            If printer.Equals(printerName, StringComparison.OrdinalIgnoreCase) Then
                ' Compares against every installed printer name, exact except for letter case.
                Return True ' Imprimante trouvée
            End If
        Next
        Return False ' Imprimante non trouvée
    End Function
    'Get Med APP
    Public Sub GetMedApp(ByVal med)
        ' Sets IdMed to the profile's rdvapp value. When no profile has that name, IdMed keeps its
        ' previous value.
        SSQL = "select rdvapp from profils where Nom=@p0"
        ConnParam(DataSRC, SSQL, TexteParam(med))
        If RD.HasRows Then
            RD.Read()
            IdMed = RD.Item(0)
        End If

    End Sub
    'Folder Pat
    Public Sub FolderPat(ByVal NPAT)
        ' Ensures the patient's document folder exists on the server share. CreateDirectory also
        ' builds missing parent folders, and any error is ignored.
        Dim Dir As String = ""
        Dir = "\\" & ServerName & "\Fennedex\Documents\" & NPAT
        Try
            If Not Directory.Exists(Dir) Then
                Directory.CreateDirectory(Dir)
            End If
        Catch ex As Exception

        End Try
    End Sub
    'Get User ID
    Public Function GetUserID(ByVal user)
        ' Returns the profile num as text, or an empty string when no profile has that name.
        SSQL = "Select num from profils where nom=@p0"
        ConnParam(DataSRC, SSQL, Trim(CStr(user)))
        RD.Read()
        If RD.HasRows Then
            GetUserID = RD.Item(0).ToString
        Else
            GetUserID = ""
        End If

    End Function
    'NB Passage
    Public Function NbPassage(ByVal npat)
        ' COUNT always returns one row, so a patient with no non-deleted treatments gets 0 rather
        ' than an empty result.
        NbPassage = 0
        SSQL = "Select count (num) from soins where codep=" & Val(npat) & " and soins.del=0"
        Conn(DataSRC, SSQL)
        RD.Read()
        If RD.HasRows Then
            NbPassage = RD.Item(0).ToString
        End If
    End Function
    'Test and create folder 
    ' Test folder
    Public Sub TestFolder(ByVal folderPath As String)
        ' For a UNC path, ConnecterServeurSMB(Nothing) runs before the folder is checked and
        ' created. Errors from either step are ignored.
        Try
            If (folderPath.StartsWith("\\")) Then
                ConnecterServeurSMB(Nothing)
            End If

            If Not IO.Directory.Exists(folderPath) Then
                IO.Directory.CreateDirectory(folderPath)


            End If
        Catch ex As Exception
        End Try
    End Sub

    'Tool Tip Text
    Public Function GetTooltipTextForRow(ByVal N, ByVal Pat) As String
        ' Builds a multi-line tooltip listing every non-deleted soins row whose num0 equals N for
        ' the patient, oldest first.
        Try
            Dim tooltipText As String = "Détail du soin : "
            ' Récupérer les informations de l'activité pour la ligne courante
            SSQL = "SELECT dates, trt, step, vers, med FROM soins WHERE soins.num0 = " & Val(N) & " " &
                       "AND soins.codep = @p0 AND soins.del = 0 ORDER BY dates"

            ' N is placed in the SQL text through Val, while the patient code is bound as @p0.
            ConnParam(DataSRC, SSQL, TexteParam(Pat))

            While RD.Read()
                Dim Datess As DateTime = Convert.ToDateTime(RD.Item(0))
                Dim trt As String = RD.Item(1).ToString
                Dim step1 As String = RD.Item(2).ToString
                Dim vers As String = RD.Item(3).ToString
                Dim med As String = RD.Item(4).ToString

                ' Construire le texte du tooltip avec les données disponibles
                tooltipText &= vbCrLf & Datess.ToString("dd/MM/yyyy")
                ' Each entry is the date as dd/MM/yyyy, then tab-indented lines for treatment, the
                ' step only when not empty, payment and doctor.
                tooltipText &= vbCrLf & vbTab & trt
                If Not String.IsNullOrEmpty(step1) Then
                    tooltipText &= vbCrLf & vbTab & step1
                End If
                tooltipText &= vbCrLf & vbTab & "Versement : " & vers

                tooltipText &= vbCrLf & vbTab & "Médecin :     " & med
            End While
            ' Définir le texte du tooltip
            Return tooltipText
        Catch ex As Exception
            Return "Erreur HIIII: " & ex.Message
        End Try
    End Function
    'NEXT Patient RDV 
    Public Function PatNexRDV(ByVal N)
        ' Returns the patient's first appointment dated today or later as "date à HH:MM   doctor",
        ' or an empty string when there is none.
        PatNexRDV = ""
        Dim toolTip1 As New ToolTip()
        ' left(hrdv,5) keeps the first five characters of the time, e.g. "14:30:00" becomes
        ' "14:30". Ordering by drdv alone makes the first row the earliest date; order within a
        ' day is not fixed.
        SSQL = "Select concat (drdv ,' à ', left(hrdv,5), '   ' ,med) from planning where codep=" & Val(N) & " And drdv>=CONVERT(DATE, GETDATE()) order by drdv "
        Conn(DataSRC, SSQL)
        RD.Read()
        If RD.HasRows Then
            PatNexRDV = RD.Item(0)
        End If

    End Function
    'CHECK IF A PROG IS OPEN
    Public Function IfProgramOpen(ByVal prog) As Boolean
        ' GetProcessesByName expects the name without ".exe" and matches any running process of
        ' that name for the current machine.
        If Process.GetProcessesByName(prog).Length > 0 Then
            ' Le logiciel est ouvert
            IfProgramOpen = True
        Else
            ' Le logiciel n'est pas ouvert
            IfProgramOpen = False
        End If
    End Function

    'Get the attente 
    Public Sub DelPatAtt(ByVal Pat)
        ' Deletes every waiting-list row for the patient, using its own connection.
        SSQL = "Delete from attente where pat=@pat"
        Using con As New SqlConnection(DataSRC)
            con.Open()
            Using cmd As New SqlCommand(SSQL, con)
                cmd.Parameters.AddWithValue("@pat", TexteParam(Pat))
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub
    'Histo Dent
    Public Function HistoDent(ByVal Pat, ByVal dent)
        ' Lists past treatments touching a tooth, oldest first. The default message is kept only
        ' when no row matches.
        HistoDent = "Aucun historique pour cette dent"
        ' The LIKE test matches any dent value containing the given text, so "1" also matches "11"
        ' and "21".
        SSQL = "Select dates, concat(trt , ' ', step) , med from soins
                where codep=" & Val(Pat) & " and dent like '%' + @p0 + '%' and del=0 Order by dates "
        ConnParam(DataSRC, SSQL, TexteParam(dent))
        If RD.HasRows Then HistoDent = ""
        While RD.Read
            HistoDent &= RD(0) & vbCrLf & RD(1).ToString & vbTab & RD(2).ToString
            HistoDent &= vbCrLf
        End While

    End Function

    'FLEXIBLITE TARIFFFFF
    Public Function FlexibleTarif(ByVal Soin) As Boolean
        ' IIF turns the flex column into "True" or "False", which CBool converts. An unknown
        ' treatment gives False.
        FlexibleTarif = False
        SSQL = "SELECT IIF(flex = 1, 'True', 'False') AS is_flex_enabled  FROM Listsoin where soin=@p0"
        ConnParam(DataSRC, SSQL, Trim(CStr(Soin)))
        RD.Read()
        If RD.HasRows Then
            FlexibleTarif = CBool(RD.Item(0))
        End If

        con.Close()
    End Function

    'Get Last num
    Public Function GetLastNum(ByVal T)
        ' Returns the highest soins num for the given type. MAX always returns one row, so with no
        ' such rows the value read is DBNull and is returned as is.
        GetLastNum = 0
        SSQL = "Select Max(num) from soins where typess=" & Val(T)
        Conn(DataSRC, SSQL)
        RD.Read()
        If RD.HasRows Then
            GetLastNum = RD.Item(0)
        End If
        con.Close()
    End Function

    'TO THOUSEND 
    Public Function ToThousend(ByVal N)
        ' Rounds to a whole number and groups thousands with the culture's separator, e.g.
        ' 1234567.6 becomes "1,234,568" under an English culture.
        Return Format(Val(N), "#,##0")
    End Function

    'Get Med Num travers Name
    Public Function GetMedNum(ByVal med)
        ' Returns the profile's telpro value as text, or an empty string when the name is unknown.
        GetMedNum = ""
        SSQL = "Select telpro from profils where nom=@p0"
        ConnParam(DataSRC, SSQL, TexteParam(med))
        RD.Read()
        If RD.HasRows Then
            GetMedNum = RD.Item(0).ToString
        End If
    End Function

    ''' <summary>
    ''' Same shared reader setup as Conn, but it reports each stage to FrmPat's status label. It
    ''' also disposes the old reader and connection, and on error it shows the message instead of
    ''' throwing, so RD may be closed or Nothing afterwards.
    ''' </summary>
    Public Sub ConnSQL(ByVal src As String, ByVal SSQL As String)

        UpdateStatus("Closing previous connection...", Color.Blue)

        ' Dispose old reader
        If RD IsNot Nothing Then
            If Not RD.IsClosed Then RD.Close()
            RD.Dispose()
            RD = Nothing
        End If

        ' Dispose old connection
        If con IsNot Nothing Then
            If con.State <> ConnectionState.Closed Then
                con.Close()
            End If
            con.Dispose()
            con = Nothing
        End If

        Try
            UpdateStatus("Creating new connection...", Color.Blue)
            con = New SqlConnection(src)

            ' Display connection state info
            Dim state As String = con.State.ToString()
            UpdateStatus($"Connection state: {state}", Color.Black)

            If con.State = ConnectionState.Closed Then
                UpdateStatus("Opening connection...", Color.Green)
                con.Open()
                UpdateStatus("Connection opened successfully!", Color.Green)
            ElseIf con.State = ConnectionState.Open Then
                UpdateStatus("Connection already open", Color.DarkGreen)
            End If

            ' Show current database
            UpdateStatus($"Connected to: {con.Database}", Color.DarkBlue)

            CMD = New SqlCommand(SSQL, con)
            UpdateStatus("Executing query...", Color.Purple)

            RD = CMD.ExecuteReader()

            UpdateStatus("Query executed successfully", Color.Green)

        Catch ex As Exception
            UpdateStatus($"Error: {ex.Message}", Color.Red)

            ' Clean up on error
            If RD IsNot Nothing AndAlso Not RD.IsClosed Then RD.Close()
            If con IsNot Nothing AndAlso con.State <> ConnectionState.Closed Then
                con.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Writes a message to the status label from any thread. Calls from a worker thread are
    ''' marshalled to the UI thread with Invoke, which re-enters this same sub.
    ''' </summary>
    Private Sub UpdateStatus(ByVal message As String, Optional ByVal color As Color = Nothing)
        ' Vérifier si le contrôle existe
        If FrmPat.StatConn Is Nothing Then Exit Sub

        ' Vérifier si l'invocation sur le thread UI est nécessaire
        If FrmPat.InvokeRequired Then
            ' Invoquer la mise à jour du statut sur le thread UI
            FrmPat.Invoke(New MethodInvoker(Sub() UpdateStatus(message, color)))
            ' Exits after Invoke so the label is not also touched from the calling thread.
            Exit Sub
        End If

        ' Mise à jour directe si déjà sur le thread principal
        FrmPat.StatConn.Text = message
        ' The Optional default Nothing becomes Color.Empty, so a call without a color leaves the
        ' current text color unchanged.
        If color <> Nothing Then
            FrmPat.StatConn.ForeColor = color
        End If
        ' Lets the label repaint while the calling code keeps running synchronous connection work
        ' on the UI thread.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Shows the shared connection's state in color: green when open, with its database name; red
    ''' when closed or absent; orange while connecting; blue otherwise.
    ''' </summary>
    Public Sub CheckConnectionStatus()
        If con Is Nothing Then
            UpdateStatus("No active connection", Color.Red)
            Return
        End If

        Dim statusMessage As String = $"Connection: {con.State.ToString()}"

        Select Case con.State
            Case ConnectionState.Open
                statusMessage &= $" | Database: {con.Database}"
                UpdateStatus(statusMessage, Color.Green)
            Case ConnectionState.Closed
                UpdateStatus(statusMessage, Color.Red)
            Case ConnectionState.Connecting
                UpdateStatus(statusMessage, Color.Orange)
            Case Else
                UpdateStatus(statusMessage, Color.Blue)
        End Select
    End Sub
    ''' <summary>
    ''' Places the file on the clipboard as a file drop list, so a paste in Explorer copies the file
    ''' itself rather than its path.
    ''' </summary>
    Public Sub CopierFichierAuPressePapier(ByVal filePath As String)
        If Not File.Exists(filePath) Then
            MessageBox.Show("Fichier introuvable")
            Exit Sub
        End If

        Dim filesToCopy As New Specialized.StringCollection()
        filesToCopy.Add(filePath)

        Clipboard.Clear()
        ' The clipboard is cleared first, so the file list replaces the previous content.
        Clipboard.SetFileDropList(filesToCopy)
    End Sub


    ''' <summary>
    ''' Returns the highest Planning num as text. MAX always yields one row, so an empty table gives
    ''' an empty string, not 0.
    ''' </summary>
    Public Function GetLastNumRDV()
        SSQL = "Select max(num) from Planning "
        Conn(DataSRC, SSQL)
        If RD.HasRows Then
            RD.Read()
            GetLastNumRDV = RD.Item(0).ToString
        Else
            GetLastNumRDV = 0

        End If
    End Function
    'SQL EN TEXTE POUR TRACKING
    Public Function GetSql(ByVal cmd As SqlCommand) As String
        ' Start with the base command text
        Dim sql As String = cmd.CommandText

        ' Replace each parameter in the SQL with its value
        For Each param As SqlParameter In cmd.Parameters
            ' Each parameter name is replaced with a literal form of its value: quoted and
            ' quote-doubled for strings, quoted yyyy-MM-dd HH:mm:ss for dates, ToString otherwise.
            ' The \b boundary keeps "@p1" from matching inside "@p10", and the evaluator lambda
            ' keeps "$" in values from being read as a substitution token.
            Dim value As String = ""

            ' For string/date parameters, add quotes
            If TypeOf param.Value Is String Then
                value = "'" & param.Value.ToString().Replace("'", "''") & "'"
            ElseIf TypeOf param.Value Is Date Then
                value = "'" & CDate(param.Value).ToString("yyyy-MM-dd HH:mm:ss") & "'"
            Else
                value = param.Value.ToString()
            End If

            ' Replace parameter name with value
            sql = System.Text.RegularExpressions.Regex.Replace(sql, System.Text.RegularExpressions.Regex.Escape(param.ParameterName) & "\b", Function(m) value)
        Next

        Return sql
    End Function

    ''' <summary>
    ''' True when a soins row with that num exists. It uses its own connection, so the shared reader
    ''' is left alone.
    ''' </summary>
    Public Function ExistSoin(ByVal N As Integer) As Boolean
        Dim exist As Boolean = False

        ' Utilisez une requête directe et simple
        SSQL = "SELECT num FROM soins WHERE num = @num"

        Using con As New SqlConnection(DataSRC)
            Using cmd As New SqlCommand(SSQL, con)
                cmd.Parameters.AddWithValue("@num", N)
                con.Open()
                Using reader As SqlDataReader = cmd.ExecuteReader()
                    exist = reader.HasRows
                End Using
            End Using
        End Using

        Return exist
    End Function
    ''' <summary>
    ''' Like GetSql, but DBNull values are rendered as NULL rather than as empty text, and dates are
    ''' tested before strings.
    ''' </summary>
    Public Function GetSqlWithParams(ByVal cmd As SqlCommand) As String
        Dim sql As String = cmd.CommandText

        ' Replace each parameter in the SQL with its value
        For Each param As SqlParameter In cmd.Parameters
            Dim value As String

            ' Format value based on type
            If TypeOf param.Value Is Date Then
                value = "'" & CDate(param.Value).ToString("yyyy-MM-dd HH:mm:ss") & "'"
            ElseIf TypeOf param.Value Is String Then
                value = "'" & param.Value.ToString().Replace("'", "''") & "'"
            ElseIf IsDBNull(param.Value) Then
                value = "NULL"
            Else
                value = param.Value.ToString()
            End If

            ' Replace parameter name with actual value
            sql = System.Text.RegularExpressions.Regex.Replace(sql, System.Text.RegularExpressions.Regex.Escape(param.ParameterName) & "\b", Function(m) value)
        Next

        Return sql
    End Function

    'Convert String to Date
    Public Function CVDate(ByVal dt) As Date

        ' Missing, DBNull or blank input gives today's date with no time part.
        If dt Is Nothing OrElse dt Is DBNull.Value Then Return Date.Now.Date

        Dim s As String = dt.ToString().Trim()
        If s = "" Then Return Date.Now.Date

        ' Normaliser séparateurs
        s = s.Replace("-", "/").Replace("\", "/")

        ' Supprimer heure si présente
        If s.Contains(" ") Then s = s.Split(" "c)(0)
        ' Time parts are dropped: first everything after a space, then everything from the first
        ' colon onward.
        If s.Contains(":") Then s = s.Split(":"c)(0)

        ' Primal parse (marche pour la plupart)
        Try
            ' Date.Parse uses the current culture, so the same text can give a different day and
            ' month on machines with different settings.
            Return Date.Parse(s)
        Catch
        End Try

        ' Parsing MANUEL pour format JJ/MM/AAAA
        Dim p() As String = s.Split("/"c)

        ' Fallback for three slash-separated parts, read as day, month and year. Parts that are
        ' not numbers or do not form a valid date throw.
        If p.Length = 3 Then
            ' Format JJ/MM/AAAA (français)
            Return New Date(CInt(p(2)), CInt(p(1)), CInt(p(0)))
        End If

        Return Date.Now.Date

    End Function
    'User type 
    Public Function GetUserType(ByVal Med)
        ' Returns the profile's type value. The first column is read without checking HasRows.
        SSQL = "Select type from profils where Nom=@p0"
        ConnParam(DataSRC, SSQL, TexteParam(Med))
        RD.Read()
        GetUserType = RD.Item(0)
        con.Close()
    End Function
    'Save Acte Func
    Public Async Sub SaveActe(ByVal Dt, ByVal Tp, ByVal CP, ByVal Soin, ByVal Vers, ByVal Med, ByVal Agent, ByVal pat)
        ' Inserts one act, then sets its num0 to its own new identity num through SCOPE_IDENTITY
        ' in the same batch. That way the act starts its own num0 group, the grouping that
        ' GetTooltipTextForRow reads.
        Dim ssql As String =
        "
                DECLARE @LastN INT;
                INSERT INTO Soins (codep, dates, typess, trt, cout, vers, med, num0, hvers, agent)
                VALUES (@CP, @Dates, @Tp, @Trt, @Cout, @Vers, @Med, NULL, FORMAT(GETDATE(), 'HH:mm'), @Agent);
                SET @LastN = SCOPE_IDENTITY();
                UPDATE Soins
                SET num0 = @LastN
                WHERE num = @LastN;"

        Using con As New SqlConnection(DataSRC)
            con.Open()

            Using cmd As New SqlCommand(ssql, con)
                cmd.Parameters.AddWithValue("@CP", CP)
                cmd.Parameters.AddWithValue("@Dates", Dt)
                cmd.Parameters.AddWithValue("@Tp", Tp)
                cmd.Parameters.AddWithValue("@Trt", Trim(Soin))
                ' The cost is computed here with SoinCout, which runs on the shared con and RD,
                ' separate from this local connection.
                cmd.Parameters.AddWithValue("@Cout", SoinCout(Soin, pat))
                cmd.Parameters.AddWithValue("@Vers", Vers)
                cmd.Parameters.AddWithValue("@Med", Med)
                cmd.Parameters.AddWithValue("@Agent", Agent)

                cmd.ExecuteNonQuery()
            End Using
        End Using

        ' After the insert, WebSend.SendCash is awaited only when IdClinic is not zero.
        If Val(IdClinic) <> "0" Then
            Dim ok = Await WebSend.SendCash()
        End If
    End Sub

    'GeneQR
    Public Async Sub GenerateQR(ByVal T As String, ByVal P As PictureBox)
        ' Encodes T as a QR code with error-correction level Q and shows it in the PictureBox. Any
        ' error is shown in a message box.
        Try

            Dim qrGenerator As New QRCoder.QRCodeGenerator()
            ' ECC level Q lets the code stay readable with about a quarter of it damaged, at the
            ' cost of a denser symbol.
            Dim qrCodeData As QRCoder.QRCodeData = qrGenerator.CreateQrCode(T, QRCoder.QRCodeGenerator.ECCLevel.Q)

            ' Create the QRCode object
            Dim qrCode As New QRCoder.QRCode(qrCodeData)

            ' Size 10 = bitmap size multiplier (higher = larger size)
            Dim qrCodeImage As Bitmap = qrCode.GetGraphic(10)
            ' Zoom mode scales the image to fit the box while keeping it square; each QR module is
            ' 10 pixels in the source bitmap.
            P.Image = qrCodeImage
            P.SizeMode = PictureBoxSizeMode.Zoom

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

End Module
