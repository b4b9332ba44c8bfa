' Jobs of the login form (F7, F8), the main screen (M1) and the settings (S1), as the program's start joins them.
Public Class LoginTests
    <Fact>
    Sub F7_WrongPasswordRefused_RightOneLogsIn()
        TestDb.Init()
        ' TestDb.Boxes is compared below with this test's messages alone, so earlier boxes are
        ' closed first.
        TestDb.CloseBoxes()
        IO.File.WriteAllText(IO.Path.Combine(Windows.Forms.Application.StartupPath, "G5.bak"), "")
        Dim f = Fennedex.My.MyProject.Forms.FrmLogIN
        ' The UserLog count is taken before logging in, so that a successful login can be shown to
        ' add exactly one row.
        Dim n = CInt(TestDb.Q("SELECT COUNT(*) FROM UserLog"))
        f.TxtUser.Text = "ADMIN" : f.TxtPwd.Text = "999"
        TestDb.CallPrivate(f, "CmdConnect_Click", f, EventArgs.Empty)
        ' A wrong password produces a single message and no login.
        Assert.Equal({"Mot de passe incorrect"}, TestDb.Boxes)
        f.TxtPwd.Text = "123"
        TestDb.CallPrivate(f, "CmdConnect_Click", f, EventArgs.Empty)
        Assert.Equal(n + 1, CInt(TestDb.Q("SELECT COUNT(*) FROM UserLog")))
        Assert.Equal(1, CInt(Fennedex.PublicVar.UserType))
        ' After login, the user name is written under [User] Name in the local INI.
        Assert.Equal("ADMIN", Fennedex.INI.ReadINI(Fennedex.PublicVar.LocalINI, "User", "Name"))
    End Sub

    <Fact>
    Sub F8_ChangePassword()
        TestDb.Init()
        TestDb.CloseBoxes()
        ' The profile is deleted first so that a rerun starts again from the password "old".
        TestDb.Q("DELETE FROM Profils WHERE nom = 'PWDUSER'")
        TestDb.Q("INSERT INTO Profils (nom, type, mdp, active) VALUES ('PWDUSER', 2, 'old', 1)")
        Dim f = Fennedex.My.MyProject.Forms.FrmLogIN
        ' TxtC0 holds the current password, while TxtC1 and TxtC2 hold the new one and its
        ' confirmation.
        Dim c0 = TestDb.Part(f, "TxtC0"), c2 = TestDb.Part(f, "TxtC2")
        f.TxtUser.Text = "PWDUSER" : c0.Text = "bad" : TestDb.Part(f, "TxtC1").Text = "new" : c2.Text = "new"
        TestDb.CallPrivate(f, "CmdSavePWD_Click", f, EventArgs.Empty)
        c0.Text = "old" : c2.Text = "other"
        ' The current password is right now but the confirmation differs, so the stored password
        ' must still be "old".
        TestDb.CallPrivate(f, "CmdSavePWD_Click", f, EventArgs.Empty)
        Assert.Equal("old", TestDb.Q("SELECT mdp FROM Profils WHERE nom = 'PWDUSER'"))
        c2.Text = "new"
        TestDb.CallPrivate(f, "CmdSavePWD_Click", f, EventArgs.Empty)
        ' The three attempts give, in order, a wrong current password, a mismatch, and success.
        Assert.Equal({"Mot de passe actuel invalide !", "Les mots de passe ne correspondent pas !", "Mot de passe modifié avec succè."}, TestDb.Boxes)
        ' ExistLog is expected to accept the new password for this user.
        Assert.True(CBool(TestDb.CallPrivate(f, "ExistLog", "PWDUSER", "new")))
    End Sub

    ' A Fennedex.exe on the share newer than the one beside the program is offered once (no Fennedex_Updater.exe here,
    ' so UpdProf writes Updater.json); once the copy is as new, nothing is offered.
    <Fact>
    Sub F2_NewerExeOnTheShareOfferedOnce_UpdaterJsonWithFolders()
        ' With ServerName "Server", the program looks for the shared exe under
        ' /Server/Fennedex/Update.
        Fennedex.PublicVar.ServerName = "Server"
        IO.Directory.CreateDirectory("/Server/Fennedex/Update")
        Dim share = "/Server/Fennedex/Update/Fennedex.exe", json = IO.Path.Combine(Windows.Forms.Application.StartupPath, "Updater.json")
        ' The share copy's date is set relative to this exe's last write time, first one day
        ' newer, then equal.
        Dim local = IO.File.GetLastWriteTime(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Fennedex.exe"))
        Threading.SynchronizationContext.SetSynchronizationContext(New Windows.Forms.WindowsFormsSynchronizationContext())
        IO.File.WriteAllText(share, "")
        ' Updater.json is deleted first, so its presence after the loop shows the check wrote it.
        IO.File.Delete(json)
        Try
            For Each days In {1, 0}
                IO.File.SetLastWriteTime(share, local.AddDays(days))
                TestDb.CloseBoxes()
                TestDb.CallPrivate(Fennedex.My.MyProject.Forms.FrmLogIN, "TestUPD")
                Dim t = Now.AddSeconds(2)
                ' TestUPD finishes asynchronously. Messages are pumped for two seconds so its
                ' continuation can post any box.
                While Now < t : Windows.Forms.Application.DoEvents() : End While
                ' A newer copy gives exactly one box, and an equally dated copy gives none.
                Assert.Equal(If(days = 1, {"Nouvelle mise à jour disponible."}, New String() {}), TestDb.Boxes)
            Next
        Finally
            ' The share file is removed even if an assertion fails.
            IO.File.Delete(share)
        End Try
        Dim j = Newtonsoft.Json.Linq.JObject.Parse(IO.File.ReadAllText(json))
        ' SrcFile must name an existing folder, and DstFile the program's own base folder.
        Assert.True(IO.Directory.Exists(j("SrcFile").ToString()))
        Assert.Equal(AppDomain.CurrentDomain.BaseDirectory, j("DstFile").ToString())
    End Sub

    <Fact>
    Sub M1_DashboardCountsTodayForTheUser()
        ' A doctor name unique to this run keeps earlier rows from counting in the user's figures.
        Dim med = "DR " & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' On the same day, one act paying 500 is recorded for this doctor and one paying 300 for
        ' another. Only the first counts for the user.
        TestDb.Q("INSERT INTO Soins (codep, dates, typess, vers, med) VALUES (9001, @p0, '0', 500, @p1), (9001, @p0, '0', 300, 'DR OTHER')", Today, med)
        Fennedex.PublicVar.UserName = med : Fennedex.PublicVar.UserType = 1
        Dim f = Fennedex.My.MyProject.Forms.FrmMain
        TestDb.CallPrivate(f, "LoadInfos")
        ' The user's count today is 1, and its payments total 500, excluding the other doctor's
        ' 300.
        Assert.Equal("1", f.LblInfo2.Text)
        Assert.Equal("500", f.LblInfo3.Text)
        ' LblInfo22 ends with the count of all of today's acts, whatever the doctor, followed by "
        ' total".
        Assert.EndsWith(TestDb.Q("SELECT COUNT(*) FROM Soins WHERE dates = @p0", Today).ToString() & " total", f.LblInfo22.Text)
    End Sub

    <Fact>
    Sub S1_PrinterSettingsSurviveAReload()
        TestDb.Init()
        Fennedex.PublicVar.con = New Data.SqlClient.SqlConnection(Fennedex.PublicVar.DataSRC)
        Dim f As New Fennedex.FrmMiniCFG
        f.TxtA4Printer.Text = "PDF" : TestDb.Part(f, "TxtTKMrgLeft").Text = "7" : TestDb.Part(f, "TxtLogoH").Text = "1.5" : f.OpsPrintTK.Checked = True
        TestDb.CallPrivate(f, "CmdSave_Click", f, EventArgs.Empty)
        ' The in-memory values are reset so that only the reload can bring back the saved ones.
        Fennedex.PublicVar.TKType = 0 : Fennedex.PublicVar.A4Printer = ""
        Fennedex.PublicVar.LoadPublicVarAsync().Wait()
        ' Checking OpsPrintTK is saved as a ticket type of 1.
        Assert.Equal(1, CInt(Fennedex.PublicVar.TKType))
        Assert.Equal("PDF", Fennedex.PublicVar.A4Printer)
        Assert.Equal("7", Fennedex.PublicVar.TKMrgLeft.ToString())
        ' The typed 1.5 comes back from the reload as 2.
        Assert.Equal(2, Fennedex.PublicVar.LogoH)
    End Sub

    <Fact>
    Sub S2_DarkSwitchTurnsTheFormsDark()
        TestDb.Init()
        Fennedex.PublicVar.con = New Data.SqlClient.SqlConnection(Fennedex.PublicVar.DataSRC)
        ' Dark mode starts off, so the single Cfg9_Click below turns it on.
        Fennedex.INI.WriteINI(Fennedex.PublicVar.LocalINI, "Dark", "Active", "False")
        Dim f As New Fennedex.FrmMiniCFG
        ' LoadCFG runs before the switch so that the toggle starts from the saved state.
        TestDb.CallPrivate(f, "LoadCFG")
        TestDb.CallPrivate(f, "Cfg9_Click", f, EventArgs.Empty)
        TestDb.CallPrivate(f, "CmdSave_Click", f, EventArgs.Empty)
        Dim g As New Windows.Forms.Form
        g.Controls.Add(New Windows.Forms.TextBox)
        Fennedex.DarkTheme.ApplyDarkTheme(g)
        ' Dark mode is turned off again before the assertion, so other tests see light forms even
        ' if it fails.
        Fennedex.INI.WriteINI(Fennedex.PublicVar.LocalINI, "Dark", "Active", "False")
        ' A text box on a form themed after the save takes the dark text-box colour.
        Assert.Equal(Fennedex.DarkTheme.TxtBoxClr, g.Controls(0).BackColor)
    End Sub
End Class
