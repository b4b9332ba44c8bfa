' Edits or creates one patient record. Any change to TxtNum runs LoadInfoPat, which fills the
' fields from the Patient row with that code; a value of 0 gives blank defaults for a new patient.
' CmdSave_Click checks the entries, then updates or inserts the row inside one transaction through
' AjouterParametres, and passes the resulting code to other forms through NumPatRDV and
' FrmPat.NPAT. When the name or phone field loses focus, the code searches for other patients with
' the same normalized value and lists them in a tooltip. The birth-date box inserts slashes as the
' user types and accepts an age on Enter. Closing the form re-shows the form named in FromFrm.
Imports System.Data.SqlClient
Imports System.Globalization
Public Class FrmInfoPat
    ''' <summary>
    ''' Fills the drop-down lists before any record is edited, and gives the registration date a
    ''' default in the FDT format. For UserType 2, the phone box and its label are hidden whenever
    ''' LockNum is set.
    ''' </summary>
    Private Sub FrmInfoPat_Load(sender As Object, e As EventArgs) Handles Me.Load
        DarkTheme.ApplyDarkTheme(Me)
        ' Any pixel painted in pure red becomes see-through, so the form's theme must not use that
        ' exact color for visible parts.
        Me.TransparencyKey = Color.Red
        Call RoundButton(CmdSave)
        Call RoundButton(CmdClose)
        ' In VB, comparing a string with Nothing also matches an empty string, so both a null and
        ' a blank date get the default.
        If TxtDEng.Text = Nothing Then TxtDEng.Text = Now.ToString(FDT)
        LoadLists()
        If UserType = 2 Then
            TxtTel.Visible = Not LockNum
            Label14.Visible = Not LockNum
        End If
        ' Clears the orange warning borders that the duplicate checks in the LostFocus handlers
        ' may have set earlier.
        TxtPat.Border.BorderColor = Nothing
        TxtTel.Border.BorderColor = Nothing
    End Sub
    ''' <summary>
    ''' Clips the button to a rounded rectangle, and the Region limits both painting and mouse hits.
    ''' The top corners and the bottom-left corner use 20-pixel arc boxes, and the bottom-right
    ''' corner uses 25. For a 100x40 button, the top edge runs from x=10 to x=80 and the top-right
    ''' arc fills x=80..100. The shape is computed from the current Width and Height only, so the
    ''' region is not rebuilt when the button is resized later.
    ''' </summary>
    Private Sub RoundButton(ByVal btn As Button)

        btn.FlatStyle = FlatStyle.Flat
        btn.FlatAppearance.BorderSize = 0
        btn.ForeColor = Color.White
        btn.Cursor = Cursors.Hand
        Dim gp As New System.Drawing.Drawing2D.GraphicsPath()
        gp.StartFigure()
        gp.AddArc(New Rectangle(0, 0, 20, 20), 180, 90)
        gp.AddLine(10, 0, btn.Width - 20, 0)
        gp.AddArc(New Rectangle(btn.Width - 20, 0, 20, 20), -90, 90)
        gp.AddLine(btn.Width, 20, btn.Width, btn.Height - 10)
        gp.AddArc(New Rectangle(btn.Width - 25, btn.Height - 25, 25, 25), 0, 90)
        gp.AddLine(btn.Width - 10, btn.Height, 20, btn.Height)
        gp.AddArc(New Rectangle(0, btn.Height - 20, 20, 20), 90, 90)
        gp.CloseFigure()
        btn.Region = New Region(gp)

    End Sub

    ''' <summary>
    ''' Removes the validation markers so they do not show the next time the form opens; Close then
    ''' runs FrmInfoPat_Closed, which hands control back to the calling form.
    ''' </summary>
    Private Sub CmdClose_Click(sender As Object, e As EventArgs) Handles CmdClose.Click
        ErrMsg.SetError(TxtDEng, "")
        ErrMsg.SetError(TxtPat, "")
        Err.SetError(TxtDDN, "")
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks the entries in a fixed order: the registration date must be non-empty, the name
    ''' non-empty, and the birth date must parse with IsDate. The first failure marks the field,
    ''' focuses it and stops, so at most one error is flagged at a time.
    ''' </summary>
    Private Sub CmdSave_Click(sender As Object, e As EventArgs) Handles CmdSave.Click

        If TxtDEng.Text = "" Then
            ErrMsg.SetError(TxtDEng, "Date d'enregistrement non valide!")
            TxtDEng.Focus()
            Exit Sub
        End If
        ErrMsg.SetError(TxtDEng, "")

        If TxtPat.Text = "" Then
            ErrMsg.SetError(TxtPat, "Le nom du patient est vide !")
            TxtPat.Focus()
            Exit Sub
        End If
        ErrMsg.SetError(TxtPat, "")

        If Not IsDate(TxtDDN.Text) Then
            ErrMsg.SetError(TxtDDN, "Date de naissance non valide!")
            TxtDDN.Focus()
            Exit Sub
        End If
        ErrMsg.SetError(TxtDDN, "")

        ' A new record (TxtNum evaluates to 0, including text with no leading digits) is saved
        ' without asking. An existing record is saved unless the user answers No.
        If Val(TxtNum.Text) = 0 OrElse MsgBox("Êtes-vous sûr de vouloir modifier les informations de ce dossier ?", vbQuestion + vbYesNo) <> vbNo Then

            Dim Ass As Integer = 0, NumPat As Integer, Lock As Integer

            ' Vérifier le verrouillage
            Lock = If(CmdLock.Tag = "1", 1, 0)

            ' The birth date already passed IsDate, but the registration date was only checked for
            ' being non-empty, so it must also be a parsable date here.
            Dim DN As Date = CDate(TxtDDN.Text)
            Dim Deng As Date = CDate(TxtDEng.Text)

            ' Vérifier l'état des options radio
            Ass = If(OpsSS1.Checked, 1, 0)
            ' Ass is 1 only when OpsSS1 is checked; sex is "M" when OpsM is checked and "F" in
            ' every other case.
            Dim Sexe As String = If(OpsM.Checked, "M", "F")

            ' Val reads only the leading numeric part, and CInt rounds it, so "12abc" gives 12 and
            ' an empty box gives 0.
            NumPat = CInt(Val(TxtNum.Text))

            ' Fermer un reader existant si nécessaire
            If RD IsNot Nothing AndAlso Not RD.IsClosed Then
                ' Closes a reader still open from an earlier Conn call before the save opens its
                ' own connection.
                RD.Close()
            End If

            ' Any database error is shown and the sub exits before the interface is reset, so the
            ' form stays open with the user's entries intact.
            Try
                Using conn As New SqlClient.SqlConnection(DataSRC)
                    conn.Open()

                    ' Démarrer une transaction
                    Using tx As SqlClient.SqlTransaction = conn.BeginTransaction()
                        Try
                            ' Vérifier si le dossier patient existe déjà
                            Dim exists As Boolean
                            ' UPDLOCK together with SERIALIZABLE holds a key-range lock on this
                            ' Code until commit, so no other transaction can insert or change the
                            ' same code between this check and the write below. A code of 0 goes
                            ' to the insert branch unless a row with Code 0 exists.
                            Using checkCmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM Patient WITH (UPDLOCK, SERIALIZABLE) WHERE Code = @Code", conn, tx)
                                checkCmd.Parameters.AddWithValue("@Code", NumPat)
                                exists = CInt(checkCmd.ExecuteScalar()) > 0
                            End Using

                            If exists Then
                                ' Mettre à jour l'enregistrement existant
                                Using updateCmd As New SqlClient.SqlCommand("UPDATE Patient SET dateeng=@Deng, patient=@Pat, DDN=@DDN, sexe=@Sexe, adr=@Adr, tel=@Tel, mail=@Mail, fonct=@Fonct, med=@Med, groupe=@Grp, adrpar=@AdrPar, notes=@Notes, SS=@SS, motcts=@Motcts, percnt=@Perc, npercnt=@NPerc, flag=@Flag, Lock=@Lock WHERE Code=@Code", conn, tx)
                                    ' AjouterParametres binds every value, including @Code, which
                                    ' the UPDATE uses in its WHERE clause.
                                    AjouterParametres(updateCmd, NumPat, Deng, DN, Sexe, Ass, Lock)
                                    updateCmd.ExecuteNonQuery()
                                End Using
                            Else
                                ' Insérer un nouvel enregistrement
                                Using insertCmd As New SqlClient.SqlCommand("INSERT INTO Patient (dateeng, patient, DDN, sexe, adr, tel, mail, fonct, med, groupe, adrpar, notes, SS, motcts, percnt, npercnt, flag, Lock) OUTPUT INSERTED.Code VALUES (@Deng, @Pat, @DDN, @Sexe, @Adr, @Tel, @Mail, @Fonct, @Med, @Grp, @AdrPar, @Notes, @SS, @Motcts, @Perc, @NPerc, @Flag, @Lock)", conn, tx)
                                    ' The INSERT text never refers to @Code, so the extra
                                    ' parameter bound here plays no part in the statement.
                                    AjouterParametres(insertCmd, NumPat, Deng, DN, Sexe, Ass, Lock)
                                    ' Code is absent from the column list, so the database assigns
                                    ' it, and OUTPUT INSERTED.Code returns it as the scalar.
                                    ' NumPat then holds the new number for the callers.
                                    NumPat = CInt(insertCmd.ExecuteScalar())
                                End Using
                            End If

                            tx.Commit() ' Commit si tout se passe bien
                        Catch ex As Exception
                            ' Undoes the partial write, and the rethrow lets the outer Catch show
                            ' the message.
                            tx.Rollback() ' Rollback en cas d'erreur

                            Throw
                        End Try
                    End Using

                End Using

            Catch ex As Exception
                MessageBox.Show("Erreur lors de l'enregistrement : " & ex.Message, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try

            ' Mise à jour de l'interface utilisateur
            FrmPat.NPAT = CInt(NumPat.ToString())
            NumPatRDV = NumPat.ToString()
            FrmPat.TimeOpen = "00:00"

            ErrMsg.Clear()
            ' VideChamp sets TxtNum to 0, which fires TxtNum_TextChanged and so LoadInfoPat,
            ' resetting the lock button too. Close then runs the Closed handler.
            VideChamp()
            Me.Close()
        End If


    End Sub

    Private Sub AjouterParametres(ByVal cmd As SqlClient.SqlCommand, ByVal C As Integer, ByVal Deng As Date, ByVal DN As Date, ByVal S As String, ByVal Ass As Integer, ByVal Lock As Integer)

        cmd.Parameters.AddWithValue("@Code", C)
        cmd.Parameters.AddWithValue("@Deng", CDate(Deng))
        cmd.Parameters.AddWithValue("@Pat", CType(TxtPat.Text, String))
        cmd.Parameters.AddWithValue("@DDN", CDate(DN))
        cmd.Parameters.AddWithValue("@Sexe", CType(S, String))
        cmd.Parameters.AddWithValue("@Adr", CType(TxtAdr.Text, String))
        cmd.Parameters.AddWithValue("@Tel", CType(TxtTel.Text, String))
        cmd.Parameters.AddWithValue("@Mail", CType(TxtMail.Text, String))
        cmd.Parameters.AddWithValue("@Fonct", CType(TxtJob.Text, String))
        cmd.Parameters.AddWithValue("@Med", CType(TxtMedTrt.Text, String))
        cmd.Parameters.AddWithValue("@Grp", CType(TxtGrp.Text, String))
        cmd.Parameters.AddWithValue("@AdrPar", CType(TxtAdrPar.Text, String))
        cmd.Parameters.AddWithValue("@Notes", CType(TxtNote.Text, String))
        cmd.Parameters.AddWithValue("@SS", CType(Ass, Integer))
        cmd.Parameters.AddWithValue("@Motcts", CType(TxtMotcst.Text, String))
        cmd.Parameters.AddWithValue("@Perc", CType(TxtPerc.Text, String))
        cmd.Parameters.AddWithValue("@NPerc", CType(TxtTelPerc.Text, String))
        cmd.Parameters.AddWithValue("@Flag", UserType)
        cmd.Parameters.AddWithValue("@Lock", CType(Lock, Integer))

    End Sub

    ''' <summary>
    ''' Resets every field and the lock button to the defaults for a new patient. When TxtNum is
    ''' non-zero, it then overwrites them from the matching row.
    ''' </summary>
    Private Sub LoadInfoPat()

        TxtDEng.Value = Now
        TxtPat.Text = ""
        TxtDDN.Text = ""
        TxtAdr.Text = ""
        TxtTel.Text = ""
        TxtMail.Text = ""
        TxtJob.Text = ""
        TxtMedTrt.Text = ""
        TxtGrp.Text = ""
        TxtAdrPar.Text = ""
        TxtNote.Text = ""
        TxtMotcst.Text = ""
        TxtPerc.Text = ""
        TxtTelPerc.Text = ""
        OpsSS1.Checked = True
        OpsM.Checked = True
        CmdLock.BackgroundImage = ListIcons.Images(0)
        CmdLock.Tag = "0"

        If Val(TxtNum.Text) <> 0 Then

            ' The number passes through CInt(Val(...)), so only an integer is placed into the SQL
            ' text.
            SSQL = "Select * from patient where code=" & CInt(Val(TxtNum.Text))
            Call Conn(DataSRC, CStr(SSQL))
            RD.Read()
            ' Columns are read by position because of SELECT *: 1 is the registration date, 2 the
            ' name, 3 the birth date, 4 the sex, 5 to 15 the text fields and 16 the SS flag.
            ' Reordering the table's columns would shift these values.
            TxtDEng.Value = CDate(RD(1))
            ' Both "& """ and ToString turn a database NULL into an empty string, so missing
            ' values show as blank fields.
            TxtPat.Text = CStr(RD(2) & "")
            TxtDDN.Text = CStr(RD(3) & "")
            TxtAdr.Text = CStr(RD(5) & "")
            TxtTel.Text = RD(6).ToString
            TxtMail.Text = RD(7).ToString
            TxtJob.Text = RD(8).ToString
            TxtMedTrt.Text = RD(9).ToString
            TxtGrp.Text = RD(10).ToString
            TxtAdrPar.Text = CStr(RD(11) & "")
            TxtNote.Text = CStr(RD(12) & "")
            TxtMotcst.Text = RD(13).ToString
            TxtPerc.Text = RD(14).ToString
            TxtTelPerc.Text = RD(15).ToString
            ' An SS value of 1 selects OpsSS1, and any other value selects OpsSS2. Sex "M" selects
            ' OpsM, and anything else, including NULL, selects OpsF.
            If ValInt(RD(16).ToString) = 1 Then OpsSS1.Checked = True Else OpsSS2.Checked = True
            If RD(4) & "" = "M" Then OpsM.Checked = True Else OpsF.Checked = True
            ' Only a stored Lock of 1 shows the locked icon and sets Tag to "1", the value
            ' CmdSave_Click reads back into the Lock column.
            If CDbl(RD("Lock").ToString) = 1 Then
                CmdLock.BackgroundImage = ListIcons.Images(1)
                CmdLock.Tag = "1"
            End If
            RD.Close()
        End If
    End Sub
    ''' <summary>
    ''' Assigning TxtNum first triggers LoadInfoPat with 0, which already clears the fields and the
    ''' lock button. The lines after it repeat those resets.
    ''' </summary>
    Private Sub VideChamp()

        TxtNum.Text = 0
        TxtDEng.Value = Now
        TxtPat.Text = ""
        TxtDDN.Text = ""
        TxtAdr.Text = ""
        TxtTel.Text = ""
        TxtMail.Text = ""
        TxtJob.Text = ""
        TxtMedTrt.Text = ""
        TxtGrp.Text = ""
        TxtAdrPar.Text = ""
        TxtNote.Text = ""
        TxtMotcst.Text = ""
        TxtPerc.Text = ""
        TxtTelPerc.Text = ""
        OpsSS1.Checked = True
        OpsM.Checked = True

    End Sub

    ''' <summary>
    ''' Setting TxtNum from a calling form is how a record is chosen, because every change reloads
    ''' the whole form.
    ''' </summary>
    Private Sub TxtNum_TextChanged(sender As Object, e As EventArgs) Handles TxtNum.TextChanged
        LoadInfoPat()
    End Sub

    ''' <summary>
    ''' Re-shows and re-enables the form named in FromFrm. PAT also reloads its patient data, and
    ''' AddRDV receives the saved patient number. Any other FromFrm value leaves no form re-shown.
    ''' </summary>
    Private Sub FrmInfoPat_Closed(sender As Object, e As EventArgs) Handles Me.Closed

        If FromFrm = "PAT" Then
            FrmPat.Show()
            FrmPat.Enabled = True
            FrmPat.LoadDosPat()
        End If
        If FromFrm = "AddRDV" Then
            FrmAddRDV.Show()
            FrmAddRDV.Enabled = True
            FrmAddRDV.TxtNumPat.Text = NumPatRDV
        End If

        If FromFrm = "RDV" Then
            FrmRDV.Show()
            FrmRDV.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Binds the medication and city lists from shared collections, and fills the group list from
    ''' the conv table. The SelectedIndex of -1 keeps the text boxes empty until the user picks an
    ''' item.
    ''' </summary>
    Private Sub LoadLists()

        TxtMedTrt.DataSource = ListMeds

        SSQL = "SELECT * from conv"
        Call Conn(DataSRC, CStr(SSQL))
        ' Only the first row of conv is used, and each of its first ten columns that is not empty
        ' becomes one group entry. On an empty table, Read and HasRows both return false and the
        ' list stays empty.
        RD.Read()
        TxtGrp.Items.Clear()
        If RD.HasRows = True Then
            For N As Integer = 0 To 9
                If RD.Item(N).ToString <> "" Then TxtGrp.Items.Add(RD.Item(N))
            Next
        End If
        RD.Close()

        TxtGrp.SelectedIndex = -1

        TxtAdr.DataSource = ListeVille
        TxtAdr.SelectedIndex = -1
        TxtAdr.DropDownHeight = 200

    End Sub

    ''' <summary>
    ''' Puts the first word in capitals and the other words in title case. The empty items that
    ''' repeated spaces produce are skipped, so "abc  def ghi" becomes "ABC Def Ghi".
    ''' </summary>
    Private Sub TxtPat_Leave(sender As Object, e As EventArgs) Handles TxtPat.Leave
        With TxtPat
            If .Text.Trim <> "" Then
                Dim words() As String = .Text.Trim.Split(" "c)
                Dim nameStr As String = ""
                For x As Integer = 0 To words.Length - 1
                    If words(x) <> "" Then
                        If x = 0 Then
                            nameStr += words(x).ToUpper
                        Else
                            nameStr += " " & System.Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(words(x).ToLower)
                        End If
                    End If
                Next
                .Text = nameStr
                ' Reassigning Text moves the caret, so it is put back at the end.
                .SelectionStart = Len(.Text)
            End If
        End With
    End Sub

    Private Sub TxtJob_TextChanged(sender As Object, e As EventArgs) Handles TxtJob.TextChanged
        With TxtJob
            ' The text is lowercased first because ToTitleCase leaves all-capital words unchanged;
            ' "CHEF DE PROJET" thus becomes "Chef De Projet". This runs on every keystroke, so the
            ' caret is returned to the end.
            .Text = System.Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(.Text.ToLower)
            .SelectionStart = Len(.Text)
        End With
    End Sub

    Private Sub TxtPerc_TextChanged(sender As Object, e As EventArgs) Handles TxtPerc.TextChanged
        With TxtPerc
            ' The same title-case rule as TxtJob, applied to TxtPerc as the user types.
            .Text = System.Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(.Text.ToLower)
            .SelectionStart = Len(.Text)
        End With
    End Sub

    ''' <summary>
    ''' Looks for other patients with the same name when PatExist returns False for the current
    ''' number. Both sides are lowercased and stripped of spaces, so "ABC Def" matches "abcdef".
    ''' Each match adds one summary line to a tooltip shown for 5 seconds, and the border turns
    ''' orange.
    ''' </summary>
    Private Sub TxtPat_LostFocus(sender As Object, e As EventArgs) Handles TxtPat.LostFocus
        TxtPat.Border.Border = DevComponents.DotNetBar.eStyleBorderType.None
        TT1.SetToolTip(TxtPat, Nothing)
        Dim Msg As String
        If Trim(TxtPat.Text) <> "" Then
            If PatExist(Val(TxtNum.Text)) = False Then
                Dim strA = TxtPat.Text.ToLower.Replace(" ", "")
                ' CONCAT builds one summary per matching row, CHAR(13) splits it into lines, and
                ' CONVERT style 103 prints dates as dd/mm/yyyy.
                SSQL = "Select concat ('Dossier N° :  ',code ,CHAR(13), 'Crée le :        ', CONVERT(VARCHAR, dateeng, 103)  , CHAR(13), 'Né(e) le :      ',  CONVERT(VARCHAR, ddn, 103)   , CHAR(13), 'N° de Tél :    ' ,tel ) 
                from patient  where LOWER(REPLACE(patient , ' ', ''))=@Pat"
                Using cn As New SqlClient.SqlConnection(DataSRC)
                    cn.Open()
                    Using cmd As New SqlClient.SqlCommand(CStr(SSQL), cn)
                        cmd.Parameters.AddWithValue("@Pat", strA)
                        Using rdr As SqlClient.SqlDataReader = cmd.ExecuteReader()
                            If rdr.HasRows Then
                                While rdr.Read()
                                    ' Msg starts as Nothing, which VB concatenates as an empty
                                    ' string, so the first match simply begins with a line break.
                                    Msg = Msg & vbCrLf & rdr.Item(0)
                                End While
                                If Msg.ToString <> "" Then Msg = "Le nom et prénom de ce patient existe déjà dans le dossier : " & Msg
                                TT1.SetToolTip(TxtPat, Msg)
                                TT1.Show(Msg, TxtPat, 0, 0, 5000)
                                TxtPat.Border.BorderColor = Color.OrangeRed
                            End If
                        End Using
                    End Using
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' Performs the same duplicate search on the birth date and lists the matches in a TT2 tooltip.
    ''' This search goes through the shared Conn and RD rather than a local connection.
    ''' </summary>
    Private Sub TxtDDN_LostFocus(sender As Object, e As EventArgs)
        TT2.SetToolTip(TxtDDN, Nothing)
        TxtDDN.Border.BorderColor = TxtNum.Border.BorderColor
        Dim Msg As String
        If IsDate(TxtDDN.Text) Then
            If PatExist(Val(TxtNum.Text)) = False Then
                Dim DT As Date = TxtDDN.Text.ToString(FDT)
                SSQL = "Select concat ('Patient :        ',  patient   , CHAR(13), 'Dossier N° :  ',code ,CHAR(13), 'Crée le :        ', CONVERT(VARCHAR, dateeng, 103)  , CHAR(13),  'N° de Tél :    ' ,tel ) 
                from patient  where ddn='" & DT & "'"
                Call Conn(DataSRC, CStr(SSQL))
                If RD.HasRows Then
                    While RD.Read()
                        Msg = Msg & vbCrLf & RD.Item(0)
                    End While
                    If Msg.ToString <> "" Then Msg = "Le date de naissance de ce patient existe déjà dans le dossier : " & Msg
                    TT2.SetToolTip(TxtDDN, Msg)
                    TT2.Show(Msg, TxtDDN, 0, 0, 5000)
                    TxtDDN.Border.BorderColor = Color.OrangeRed
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Performs the same duplicate search on the phone number with all spaces removed on both
    ''' sides, so "12 34" matches a stored "1234".
    ''' </summary>
    Private Sub TxtTel_LostFocus(sender As Object, e As EventArgs) Handles TxtTel.LostFocus
        TxtTel.Border.Border = DevComponents.DotNetBar.eStyleBorderType.None
        TT3.SetToolTip(TxtTel, Nothing)
        Dim Msg As String
        If Trim(TxtTel.Text) <> "" Then
            If PatExist(Val(TxtNum.Text)) = False Then
                Dim strA = TxtTel.Text.Replace(" ", "")
                SSQL = "Select concat ('Patient :        ',  patient   , CHAR(13), 'Dossier N° :  ',code ,CHAR(13), 'Crée le :        ', CONVERT(VARCHAR, dateeng, 103)  , CHAR(13),  'N° de Tél :    ' ,tel ) 
                from patient  where REPLACE(tel , ' ', '')=@Tel"
                Using cn As New SqlClient.SqlConnection(DataSRC)
                    cn.Open()
                    Using cmd As New SqlClient.SqlCommand(CStr(SSQL), cn)
                        cmd.Parameters.AddWithValue("@Tel", strA)
                        Using rdr As SqlClient.SqlDataReader = cmd.ExecuteReader()
                            If rdr.HasRows Then
                                While rdr.Read()
                                    Msg = Msg & vbCrLf & rdr.Item(0)
                                End While
                                If Msg.ToString <> "" Then Msg = "Le N° de téléphone de ce patient existe déjà dans le dossier :" & Msg

                                TT3.SetToolTip(TxtTel, Msg)
                                TT3.Show(Msg, TxtTel, 0, 0, 5000)
                                TxtTel.Border.BorderColor = Color.OrangeRed
                            End If
                        End Using
                    End Using
                End Using
            End If
        End If
    End Sub
    ''' <summary>
    ''' Typing a phone number dismisses the name and birth-date warnings set earlier.
    ''' </summary>
    Private Sub TxtTel_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtTel.KeyDown
        TT1.SetToolTip(TxtPat, Nothing)
        TT2.SetToolTip(TxtDDN, Nothing)
    End Sub

    ''' <summary>
    ''' Only digits and control keys such as Backspace are accepted; slashes are typed in by
    ''' TxtDDN_TextChanged instead.
    ''' </summary>
    Private Sub TxtDDN_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDDN.KeyPress
        If Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Adds a slash after the day and after the month. Typing 01012000 goes "01" to "01/", then
    ''' "01/01" to "01/01/", and ends as "01/01/2000".
    ''' </summary>
    Private Sub TxtDDN_TextChanged(sender As Object, e As EventArgs) Handles TxtDDN.TextChanged
        If TxtDDN.Text.Length = 2 Then
            If Not TxtDDN.Text.Contains("/") Then ' Vérifie si l'utilisateur a déjà saisi la barre oblique
                TxtDDN.Text &= "/" ' Ajoute automatiquement la barre oblique
                TxtDDN.SelectionStart = TxtDDN.Text.Length ' Met le curseur à la fin
            End If
        ElseIf TxtDDN.Text.Length = 5 Then
            If Not TxtDDN.Text.EndsWith("/") Then
                TxtDDN.Text &= "/" ' Ajoute automatiquement la barre oblique
                TxtDDN.SelectionStart = TxtDDN.Text.Length ' Met le curseur à la fin
            End If
        End If
    End Sub

    ''' <summary>
    ''' On Enter, two digits are read as an age. The length limit of 3 allows "45/", since the
    ''' auto-slash already followed the second digit, and 45 becomes today's date minus 45 years.
    ''' Other input is parsed as a date in the current culture and must not be in the future. A
    ''' valid value is rewritten in the culture's short date pattern, and focus moves to TxtTel.
    ''' </summary>
    Private Sub TxtDDN_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtDDN.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Dim input As String = TxtDDN.Text.Trim()
            Dim format As String = CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern

            ' Ne garder que les chiffres
            Dim digits As String = New String(input.Where(AddressOf Char.IsDigit).ToArray())

            Dim age As Integer
            Dim parsedDate As Date

            ' Si uniquement 2 chiffres = âge
            If digits.Length = 2 AndAlso input.Length <= 3 AndAlso Integer.TryParse(digits, age) Then
                If age >= 0 AndAlso age <= 120 Then
                    Dim ddn As Date = Date.Today.AddYears(-age)
                    TxtDDN.Text = ddn.ToString(format, CultureInfo.CurrentCulture)
                    TxtDDN.BackColor = Color.White
                    TxtTel.Focus()
                Else
                    TxtDDN.BackColor = Color.MistyRose
                    MessageBox.Show("Âge non valide.", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    TxtDDN.Focus()
                End If
            ElseIf Date.TryParse(input, CultureInfo.CurrentCulture, DateTimeStyles.None, parsedDate) Then
                If parsedDate <= Date.Today Then
                    TxtDDN.Text = parsedDate.ToString(format, CultureInfo.CurrentCulture)
                    TxtDDN.BackColor = Color.White
                    TxtTel.Focus()
                Else
                    TxtDDN.BackColor = Color.MistyRose
                    MessageBox.Show("La date de naissance ne peut pas être supérieure à aujourd'hui.", "Date invalide", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    TxtDDN.Focus()
                    TxtDDN.SelectAll()
                End If
            Else
                TxtDDN.BackColor = Color.MistyRose
                MessageBox.Show("Date de naissance invalide." & vbCrLf & "Format attendu : " & format, "Date invalide", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                TxtDDN.Focus()
                TxtDDN.SelectAll()
            End If
        End If
    End Sub


    Private Sub GroupBox2_Enter(sender As Object, e As EventArgs) Handles GroupBox2.Enter

    End Sub

    Private Sub PanelEx6_Click(sender As Object, e As EventArgs) Handles PanelEx6.Click

    End Sub

    ''' <summary>
    ''' Only UserType 1 may toggle the lock. A Tag that is Nothing counts as unlocked, and the
    ''' "0"/"1" Tag is what CmdSave_Click stores in the Lock column.
    ''' </summary>
    Private Sub CmdLock_Click(sender As Object, e As EventArgs) Handles CmdLock.Click
        If UserType <> 1 Then Exit Sub
        If CmdLock.Tag Is Nothing OrElse CmdLock.Tag.ToString = "0" Then
            ' La case est déverrouillée, on la verrouille
            CmdLock.BackgroundImage = ListIcons.Images(1)
            CmdLock.Tag = "1" ' 1 = verrouillé
        Else
            ' La case est verrouillée, on la déverrouille
            CmdLock.BackgroundImage = ListIcons.Images(0)
            CmdLock.Tag = "0" ' 0 = déverrouillé
        End If
    End Sub

    Private Sub TxtPat_TextChanged(sender As Object, e As EventArgs) Handles TxtPat.TextChanged

    End Sub

    Private Sub TxtPat_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtPat.KeyPress
        ' CChar(vbCrLf) keeps only the carriage return, which is the character the Enter key
        ' produces, so Enter moves focus to the birth date.
        If e.KeyChar = CChar(vbCrLf) Then
            TxtDDN.Focus()
        End If
    End Sub
End Class
