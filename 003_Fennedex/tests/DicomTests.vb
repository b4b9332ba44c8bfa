Imports System.Drawing
Imports Imaging = System.Drawing.Imaging
Imports System.Net
Imports System.Reflection
Imports System.Windows.Forms
Imports FellowOakDicom
Imports Fennedex

' DICOM: the program's receiver driven by dcmtk as the modality (K1), and the cone-beam viewer on a phantom
' made with dcmtk's dump2dcm (K2).
Public Class DicomTests
    ' Runs a shell command line and returns what it printed.
    Shared Function Sh(cmd As String) As String
        ' The command runs under /bin/sh -c with stderr merged into stdout, so the returned text
        ' also holds the tools' error messages. The command is wrapped in double quotes, so it
        ' must not contain one itself.
        Using p = Process.Start(New ProcessStartInfo("/bin/sh", "-c """ & cmd & " 2>&1""") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            ' The output is read to its end before WaitForExit, so a full output pipe cannot block
            ' the child while the test waits for it.
            Dim o = p.StandardOutput.ReadToEnd() : p.WaitForExit() : Return o
        End Using
    End Function

    Shared Function NewDir() As String
        ' Each call makes a new folder named with a fresh GUID, so tests never share or overwrite
        ' each other's files.
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "dicom" & Guid.NewGuid().ToString("N"))).FullName
    End Function

    <Fact>
    Sub K1_StoreFileRowAndWorklist()
        Dim dir = NewDir(), bmp = Path.Combine(dir, "r.bmp"), dcm = Path.Combine(dir, "r.dcm")
        ' The receiver stores into dir under the AE title GDENT_PACS, which storescu and findscu
        ' below address with -aec.
        TestDb.Q("DELETE FROM DiComConfig; INSERT INTO DiComConfig (AETitle, Port, DossierStockage) VALUES ('GDENT_PACS', 11112, @p0)", dir)
        ' The new patient's code becomes the DICOM PatientID that ties the stored image and the
        ' worklist entry to this row.
        Dim code = CInt(TestDb.Q("INSERT INTO Patient (dateeng, patient, ddn, sexe, med) VALUES (GETDATE(), 'DICOM TEST', '1990-02-03', 'F', 'DR K'); SELECT SCOPE_IDENTITY()"))
        ' Binding to port 0 lets the system pick a free port. The listener is stopped right away
        ' so that the receiver can take that port.
        Dim l As New Sockets.TcpListener(IPAddress.Loopback, 0) : l.Start()
        Dim port = CType(l.LocalEndpoint, IPEndPoint).Port : l.Stop()
        DicomServer.DicomServerManager.Demarrer(port)
        Try
            Using b As New Bitmap(40, 30, Imaging.PixelFormat.Format24bppRgb) : b.Save(bmp, Imaging.ImageFormat.Bmp) : End Using
            ' img2dcm wraps the blank bitmap in a DICOM file carrying PatientID = code, and
            ' storescu sends it with MODALITE as the calling AE.
            Sh($"img2dcm -i BMP {bmp} {dcm} -k PatientID={code} && storescu -aet MODALITE -aec GDENT_PACS 127.0.0.1 {port} {dcm}")
            ' The SOP Instance UID read from the local copy is the key to the row the receiver
            ' wrote.
            Dim sop = DicomFile.Open(dcm).Dataset.GetString(DicomTag.SOPInstanceUID)
            Dim f = CStr(TestDb.Q("SELECT FichierDcm FROM DiComRadios WHERE SOPInstanceUID=@p0 AND PatientCode=@p1 AND CallingAE='MODALITE'", sop, code))
            ' The stored file sits under a subfolder of the storage folder named after the patient
            ' code.
            Assert.StartsWith(Path.Combine(dir, CStr(code)), f)
            Assert.Equal(New FileInfo(f).Length, CLng(TestDb.Q("SELECT TailleOctets FROM DiComRadios WHERE SOPInstanceUID=@p0", sop)))
            ' The preview is named after the stored file without its extension, plus
            ' "_preview.jpg".
            Assert.True(File.Exists(Path.ChangeExtension(f, Nothing) & "_preview.jpg"))

            ' findscu -W queries the modality worklist. The keys ask for the patient name and for
            ' the step ID nested in the first item of the Scheduled Procedure Step Sequence.
            Dim wl = Sh($"findscu -v -W -aec GDENT_PACS -k PatientID={code} -k PatientName -k '(0040,0100)[0].ScheduledProcedureStepID' 127.0.0.1 {port}")
            Assert.Contains("[DICOM TEST]", wl)
            ' The step ID returned for this patient starts with SPS_ followed by the patient code.
            Assert.Contains("[SPS_" & code, wl)
            Assert.Contains("Final Find Response (Success)", wl)
        Finally
            ' Stopping in Finally releases the port even when an assertion has failed.
            DicomServer.DicomServerManager.Arreter()
        End Try
    End Sub

    <Fact>
    Sub K2_ConeBeamLoadsPhantom()
        ' Six 20 x 12 slices, 1 mm apart, of a 4 mm ball of value 1024 in 0.
        Dim dir = NewDir()
        For k = 0 To 5
            ' Each pixel takes two bytes, low byte first, for 20 x 12 = 240 pixels, giving 480
            ' bytes per slice.
            Dim px(20 * 12 * 2 - 1) As Byte
            For i = 0 To 20 * 12 - 1
                ' Pixel i lies at column i Mod 20 and row i \ 20. The ball is centred at column
                ' 10, row 6, slice 3, with radius 4. Setting only the high byte to 4 gives 4 x 256
                ' = 1024. For example, the centre pixel is i = 130, so byte 261 is set.
                If (i Mod 20 - 10) ^ 2 + (i \ 20 - 6) ^ 2 + (k - 3) ^ 2 <= 16 Then px(2 * i + 1) = 4
            Next
            File.WriteAllBytes(Path.Combine(dir, k & ".raw"), px)
            ' The position's third value is k, which spaces the slices 1 mm apart. Each slice gets
            ' its own instance UID ending in k + 1, and the pixel data is taken from the .raw file
            ' named after "=".
            File.WriteAllText(Path.Combine(dir, k & ".dump"), $"(0008,0016) UI [1.2.840.10008.5.1.4.1.1.2]
(0008,0018) UI [1.2.826.0.1.3680043.9.7777.9.{k + 1}]
(0020,0032) DS [0\0\{k}]
(0028,0002) US 1
(0028,0004) CS [MONOCHROME2]
(0028,0010) US 12
(0028,0011) US 20
(0028,0030) DS [0.5\0.5]
(0028,0100) US 16
(0028,0101) US 16
(0028,0102) US 15
(0028,0103) US 0
(7fe0,0010) OW ={Path.Combine(dir, k & ".raw")}")
            Sh($"dump2dcm {Path.Combine(dir, k & ".dump")} {Path.Combine(dir, k & ".dcm")}")
        Next
        ' The viewer is expected to show this name as "PHANTOM BALL", with the caret turned into a
        ' space.
        File.WriteAllText(Path.Combine(dir, "info.txt"), "Name: PHANTOM^BALL" & vbLf & "Chart No: 7")

        ' The load's continuation comes back to the UI thread through the forms context, as in the program.
        System.Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Dim F As New FrmConeBeam(dir)
        ' Reads the Text of a private Label field of the form by reflection.
        Dim Lbl = Function(n As String) CType(GetType(FrmConeBeam).GetField(n, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(F), Label).Text
        F.Show()
        Dim t = Date.Now.AddSeconds(30)
        ' Messages are pumped until the status label mentions "coupes" or 30 seconds pass. Without
        ' the pumping, the load's continuation never runs.
        While Not Lbl("lblEtat").Contains("coupes") AndAlso Date.Now < t
            Application.DoEvents()
        End While
        ' The status reports all six slices and the 20 x 12 size given in the dumps.
        Assert.StartsWith("6 coupes  |  20 x 12 pixels", Lbl("lblEtat"))
        Assert.Contains("PHANTOM BALL", Lbl("lblInfo"))
        F.Close()
    End Sub
End Class
