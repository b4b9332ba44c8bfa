Imports System.Drawing
Imports System.Net

' X1 (local ONNX report) and X2 (remote analysis) through RapportIA and DentalAI.
Public Class AiTests
    ' A dark 900x500 radiograph, with or without one white spot centred on (185, 135).
    Private Shared Function Radio(spot As Boolean) As String
        Dim f = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".png")
        Using b As New Bitmap(900, 500), g = Graphics.FromImage(b)
            g.Clear(Color.FromArgb(20, 20, 20))
            ' The circle's box starts at (150, 100) and is 70 wide, so its centre is (185, 135),
            ' the point X1 expects inside the detection box.
            If spot Then g.FillEllipse(Brushes.White, 150, 100, 70, 70)
            b.Save(f, Imaging.ImageFormat.Png)
        End Using
        Return f
    End Function

    <Fact>
    Sub X1_DetectionAroundTheBrightSpotOnly()
        ' Assert.Single needs exactly one detection; the range checks then require X ≤ 185 ≤ X + L
        ' and Y ≤ 135 ≤ Y + H.
        Dim d = Assert.Single(Fennedex.RapportIA.AnalyserRadio(Radio(True)))
        Assert.InRange(185, d.X, d.X + d.L)
        Assert.InRange(135, d.Y, d.Y + d.H)
        Assert.Empty(Fennedex.RapportIA.AnalyserRadio(Radio(False)))
    End Sub

    ' Answers the program's one POST on 127.0.0.2:5001 (127.0.0.1:5001 is the stand-in's) with reponse.
    Private Shared Function Analyser(reponse As String) As Fennedex.CompteRenduDentaire
        Dim l As New HttpListener()
        l.Prefixes.Add("http://127.0.0.2:5001/")
        l.Start()
        Try
            ' The call starts before GetContext so its request reaches the listener that is
            ' already waiting; the task is read only after the reply is written.
            Dim t = Fennedex.DentalAI.AnalyserRadio(Radio(True), "127.0.0.2")
            Dim c = l.GetContext()
            Dim b = System.Text.Encoding.UTF8.GetBytes(reponse)
            c.Response.OutputStream.Write(b, 0, b.Length)
            ' Closing the response ends the body, so the client's read finishes and GetResult can
            ' return the parsed report.
            c.Response.Close()
            Return t.GetAwaiter().GetResult()
        Finally
            ' Stopping in Finally releases the prefix, so the next Analyser call can listen on it
            ' again.
            l.Stop()
        End Try
    End Function

    <Fact>
    Sub X2_ResultAsTextOrObject_AndServerError()
        Const CR = "{""dents_absentes"":[""14""],""caries"":[{""dent"":""22"",""severite"":""profonde""}],""abces"":[{""dent"":""35"",""description"":""lésion""}]}"
        ' The same report is sent once as a JSON object and once as a JSON string with text around
        ' it; both must give the same fields.
        For Each r In {CR, Newtonsoft.Json.JsonConvert.ToString("Compte rendu : " & CR & " fin")}
            Dim c = Analyser("{""success"":true,""result"":" & r & "}")
            Assert.Equal("14", c.DentsAbsentes.Single())
            Assert.Equal("profonde", c.Caries.Single().Severite)
            Assert.Equal("35", c.Abces.Single().Dent)
            Assert.Empty(c.Implants)
        Next
        ' GetResult rethrows the task's own exception, whose message carries the server's error
        ' text.
        Dim ex = Assert.ThrowsAny(Of Exception)(Function() Analyser("{""success"":false,""error"":""image illisible""}"))
        Assert.Equal("Erreur serveur : image illisible", ex.Message)
    End Sub
End Class
