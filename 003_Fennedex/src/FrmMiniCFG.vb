''' <summary>
''' Lets the user pick printers and margins for A4, A5, ticket and CB printing, choose between the
''' A5, TK and CB print modes, switch dark mode on or off, and set the logo height and width. On
''' load, the controls are filled from PublicVar and the local INI. On save, the values go back to
''' the INI, to the shared variables and, for the logo sizes, to the Config table, and then the form
''' closes. The dark-mode setting exists only as the image Cfg9 currently shows.
''' </summary>
Public Class FrmMiniCFG
    ''' <summary>
    ''' Image that means dark mode is on. Cfg9 counts as on only when its BackgroundImage is this
    ''' same object, compared by reference.
    ''' </summary>
    Private DarkImage As Image

    Private Sub FrmMiniCFG_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Icon = FrmMain.Icon
        LoadCFG()
    End Sub

    Private Sub LoadCFG()
        TxtA5Printer.Items.Clear()
        TxtA4Printer.Items.Clear()
        TxtTKPrinter.Items.Clear()
        TxtCBPrinter.Items.Clear()

        ' Every combo gets the same list, so any installed printer can fill any role. Text is set
        ' afterwards, so a saved name that is no longer installed still appears.
        For Each strPrinters As String In Printing.PrinterSettings.InstalledPrinters
            TxtA5Printer.Items.Add(strPrinters)
            TxtA4Printer.Items.Add(strPrinters)
            TxtTKPrinter.Items.Add(strPrinters)
            TxtCBPrinter.Items.Add(strPrinters)
        Next

        TxtA4Printer.Text = PublicVar.A4Printer
        TxtA5Printer.Text = PublicVar.A5Printer
        TxtA5MrgLeft.Text = PublicVar.A5MrgLeft
        TxtA5MrgTop.Text = PublicVar.A5MrgTop

        TxtTKPrinter.Text = PublicVar.TKPrinter
        TxtTKMrgLeft.Text = Val(PublicVar.TKMrgLeft)
        TxtTKMrgTop.Text = Val(PublicVar.TkMrgTop)

        TxtCBPrinter.Text = PublicVar.CBPrinter

        ' A TKType other than 0, 1 or 2 leaves all three options unchecked.
        If PublicVar.TKType = 0 Then OpsPrintA5.Checked = True
        If PublicVar.TKType = 1 Then OpsPrintTK.Checked = True
        If PublicVar.TKType = 2 Then OpsPrintCB.Checked = True

        TxtA5MrgTop.Text = PublicVar.A5MrgTop
        TxtA5MrgLeft.Text = PublicVar.A5MrgLeft

        TxtLogoH.Text = Val(PublicVar.LogoH)
        TxtLogoW.Text = Val(PublicVar.LogoW)

        ' Compared with the text "True", which CmdSave writes from a Boolean.
        If ReadINI(LocalINI, "Dark", "Active").ToString = "True" Then
            DarkImage = ImgOnOff.Images(1)
            Cfg9.BackgroundImage = DarkImage
        Else
            Cfg9.BackgroundImage = ImgOnOff.Images(0)
        End If

    End Sub

    Private Sub Cfg9_Click(sender As Object, e As EventArgs) Handles Cfg9.Click
        If Cfg9.BackgroundImage Is DarkImage Then
            Cfg9.BackgroundImage = ImgOnOff.Images(0)
        Else
            ' Once this runs, DarkImage holds the on image, so later Is tests work even if LoadCFG
            ' left it Nothing.
            DarkImage = ImgOnOff.Images(1)
            Cfg9.BackgroundImage = DarkImage
        End If
    End Sub

    Private Sub CmdSave_Click(sender As Object, e As EventArgs) Handles CmdSave.Click
        ' If no option is checked, TKType keeps its previous value.
        TKType = If(OpsPrintA5.Checked = True, 0, If(OpsPrintTK.Checked = True, 1, If(OpsPrintCB.Checked = True, 2, TKType)))

        WriteINI(LocalINI, "Print", "A4", TxtA4Printer.Text)
        A4Printer = TxtA4Printer.Text

        WriteINI(LocalINI, "Print", "A5", TxtA5Printer.Text)
        A5Printer = TxtA5Printer.Text

        WriteINI(LocalINI, "Print", "A5MrgTop", Val(TxtA5MrgTop.Text))
        A5MrgTop = Val(TxtA5MrgTop.Text)

        WriteINI(LocalINI, "Print", "A5MrgLeft", Val(TxtA5MrgLeft.Text))
        A5MrgLeft = Val(TxtA5MrgLeft.Text)

        WriteINI(LocalINI, "Print", "TK", TxtTKPrinter.Text)
        TKPrinter = TxtTKPrinter.Text

        WriteINI(LocalINI, "Print", "TKMrgTop", Val(TxtTKMrgTop.Text))
        TkMrgTop = Val(TxtTKMrgTop.Text)

        WriteINI(LocalINI, "Print", "TKMrgLeft", Val(TxtTKMrgLeft.Text))
        TKMrgLeft = Val(TxtTKMrgLeft.Text)

        WriteINI(LocalINI, "Print", "CB", TxtCBPrinter.Text)
        CBPrinter = TxtCBPrinter.Text

        ' Writes True or False, which is the form LoadCFG checks for.
        WriteINI(LocalINI, "Dark", "Active", Cfg9.BackgroundImage Is DarkImage)
        WriteINI(LocalINI, "Print", "TKType", TKType)

        ' Val reads the leading number and stops at the first other character, so "12,5" gives 12
        ' and "abc" gives 0. Sizes are stored as the whole numbers that LogoH and LogoW hold.
        SSQL = "Update Config set Cfg27=" & CInt(Val(TxtLogoH.Text)) & " , cfg26=" & CInt(Val(TxtLogoW.Text))
        Using CO As New System.Data.SqlClient.SqlConnection(DataSRC)
            CO.Open()
            Using CMD As New System.Data.SqlClient.SqlCommand(SSQL, CO)
                CMD.ExecuteNonQuery()
            End Using
        End Using
        LogoH = Val(TxtLogoH.Text)
        LogoW = Val(TxtLogoW.Text)

        con.Close()
        Close()
    End Sub

End Class
