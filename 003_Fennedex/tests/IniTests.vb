' Every INI read and write of the program goes through INI.vb (kernel32 stand-in stubs/winapi).
Public Class IniTests
    <Fact>
    Public Sub WriteIniValueIsReadBack()
        Dim dir = Path.Combine(Path.GetTempPath(), "ini" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim file = dir.Replace("/", "\") & "\Config.ini"
        Fennedex.INI.WriteINI(file, "Print", "A4", "Imprimante é")
        Assert.Equal("Imprimante é", Fennedex.INI.ReadINI(file, "PRINT", "a4"))
        Assert.Equal("", Fennedex.INI.ReadINI(file, "Print", "Absent"))
        Fennedex.INI.WriteINI(file, "Print", "A4", Nothing)
        Assert.Equal("", Fennedex.INI.ReadINI(file, "Print", "A4"))
    End Sub
End Class
