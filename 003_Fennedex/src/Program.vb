' Start of Fennedex: Config.ini created when missing, its connection string taken, then the login form.
Module Program
    <STAThread>
    Sub Main()
        FrmLogIN.CheckAndCreateConfig()
        Dim str As String = ReadINI(LocalINI, "ConStr", "Str")
        If str <> "" Then PublicVar.DataSRC = str
        Application.EnableVisualStyles()
        Application.Run(FrmLogIN)
        DicomServer.DicomServerManager.Arreter()
    End Sub
End Module
