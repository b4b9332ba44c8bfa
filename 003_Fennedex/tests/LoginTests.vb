' Jobs of the login form (F7, F8), the main screen (M1) and the settings (S1), as the program's start joins them.
Public Class LoginTests
    <Fact>
    Sub F7_WrongPasswordRefused_RightOneLogsIn()
        TestDb.Init()
        TestDb.CloseBoxes()
        IO.File.WriteAllText(IO.Path.Combine(Windows.Forms.Application.StartupPath, "G5.bak"), "")
        Dim f = Fennedex.My.MyProject.Forms.FrmLogIN
        Dim n = CInt(TestDb.Q("SELECT COUNT(*) FROM UserLog"))
        f.TxtUser.Text = "ADMIN" : f.TxtPwd.Text = "999"
        TestDb.CallPrivate(f, "CmdConnect_Click", f, EventArgs.Empty)
        Assert.Equal({"Mot de passe incorrect"}, TestDb.Boxes)
        f.TxtPwd.Text = "123"
        TestDb.CallPrivate(f, "CmdConnect_Click", f, EventArgs.Empty)
        Assert.Equal(n + 1, CInt(TestDb.Q("SELECT COUNT(*) FROM UserLog")))
        Assert.Equal(1, CInt(Fennedex.PublicVar.UserType))
        Assert.Equal("ADMIN", Fennedex.INI.ReadINI(Fennedex.PublicVar.LocalINI, "User", "Name"))
    End Sub

    <Fact>
    Sub F8_ChangePassword()
        TestDb.Init()
        TestDb.CloseBoxes()
        TestDb.Q("INSERT INTO Profils (nom, type, mdp, active) VALUES ('PWDUSER', 2, 'old', 1)")
        Dim f = Fennedex.My.MyProject.Forms.FrmLogIN
        Dim c0 = TestDb.Part(f, "TxtC0"), c2 = TestDb.Part(f, "TxtC2")
        f.TxtUser.Text = "PWDUSER" : c0.Text = "bad" : TestDb.Part(f, "TxtC1").Text = "new" : c2.Text = "new"
        TestDb.CallPrivate(f, "CmdSavePWD_Click", f, EventArgs.Empty)
        c0.Text = "old" : c2.Text = "other"
        TestDb.CallPrivate(f, "CmdSavePWD_Click", f, EventArgs.Empty)
        Assert.Equal("old", TestDb.Q("SELECT mdp FROM Profils WHERE nom = 'PWDUSER'"))
        c2.Text = "new"
        TestDb.CallPrivate(f, "CmdSavePWD_Click", f, EventArgs.Empty)
        Assert.Equal({"Mot de passe actuel invalide !", "Les mots de passe ne correspondent pas !", "Mot de passe modifié avec succè."}, TestDb.Boxes)
        Assert.True(CBool(TestDb.CallPrivate(f, "ExistLog", "PWDUSER", "new")))
    End Sub
End Class
