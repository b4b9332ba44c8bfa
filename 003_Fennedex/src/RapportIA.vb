' Runs a local YOLOv8 ONNX detector on a panoramic dental radiograph and turns its raw output into
' dental findings, then renders them as a JSON summary or a self-contained HTML report.
' AnalyserRadio locates the model with ResoudreCheminModele and stretches the image into a 640x640
' RGB tensor. It then decodes either output layout into boxes scaled back to the original pixels,
' tags each box with a tooth from EstimerDentFDI and filters them with per-class NMS.
' OuvrirRapport chains analysis, HTML generation, a temporary file and the system browser. A
' context menu that moves its selection with the mouse wheel and a folder-rename helper sit
' alongside.
Imports System.Drawing
Imports System.IO
Imports System.Text
Imports Newtonsoft.Json
Imports Microsoft.ML.OnnxRuntime
Imports Microsoft.ML.OnnxRuntime.Tensors
''' <summary>
''' Moteur d'analyse radiologique par Intelligence Artificielle (YOLOv8 ONNX local)
''' et generation du rapport de diagnostic
''' </summary>
Public Module RapportIA

    ' Modele de detection YOLOv8 livre dans le dossier de l'application (IA\modeles).
    Private ReadOnly ModelePathLocal As String =
        Path.Combine(Application.StartupPath, "IA\modeles\dentex_yolov8s.onnx")

    ' Emplacement du modele sur le poste serveur.
    Private ReadOnly ModelePathServer As String =
        "C:\FENNEDEX\IA\modeles\dentex_yolov8s.onnx"

    ''' <summary>
    ''' The position of each label is the class channel index c used in AnalyserRadio, so reordering
    ''' this array changes which label each output channel gets; channels past the fourth are
    ''' labelled "Dent".
    ''' </summary>
    Private ReadOnly ClassesLabels As String() = {"Impacted", "Caries", "Periapical Lesion", "Deep Caries"}

    ''' <summary>
    ''' Maps a raw score to (0,1) for outputs that are not already probabilities: x=0 gives 0.5 and
    ''' x=2 gives about 0.88.
    ''' </summary>
    Private Function Sigmoid(x As Single) As Single
        Return CSng(1 / (1 + Math.Exp(-x)))
    End Function

    ''' <summary>Couleur serveur standard (HTML) de la classe de pathologie</summary>
    Public Function CouleurClasse(classe As String) As String
        ' Feeds the SVG box stroke and label fill in GenererHtml; any other class, including
        ' "Dent", falls to the green fallback.
        Select Case classe
            Case "Deep Caries" : Return "#b71c1c" '  rouge vif foncé — carie proche du nerf
            Case "Caries" : Return "#e53935" '       Red 600 — carie
            Case "Periapical Lesion" : Return "#c2185b" ' Pink 700 — lésion périapicale
            Case "Impacted" : Return "#1e88e5" '    Blue 600 — dent incluse
            Case Else : Return "#00e676" '          Green A400 — fallback
        End Select
    End Function

    ''' <summary>
    ''' Estime la dent concernee (notation FDI) a partir des coordonnees du centre
    ''' de l'anomalie sur l'image panoramique globale.
    ''' </summary>
    Public Function EstimerDentFDI(centerX As Single, centerY As Single, imgW As Integer, imgH As Integer) As String
        ' Guards the divisions below; the empty result makes GenererCompteRenduJson write
        ' "Secteur" and GenererHtml drop the "Dent" prefix.
        If imgW <= 0 OrElse imgH <= 0 Then Return ""
        Dim relX As Single = centerX / imgW
        ' Centers above mid-height count as the upper arch, which yields quadrants 1 or 2.
        Dim topMandible As Boolean = (centerY / imgH) < 0.5F
        ' The image's left half is treated as the patient's right, which is what maps it to
        ' quadrants 1 and 4 below.
        Dim rightSide As Boolean = relX < 0.5F
        ' Distance au centre de l'image (position mesiale->distale)
        Dim dist As Single = Math.Abs(relX - 0.5F)
        Dim tooth As Integer
        ' dist is a fraction of the image width, from 0 at the midline to 0.5 at the edge, and the
        ' bands widen outward. Example: center (1700, 300) on a 2000x1000 image gives relX 0.85
        ' and dist 0.35, so tooth 8 in the upper half on the image's right, which is quadrant 2,
        ' returning "28".
        If dist < 0.025F Then
            tooth = 1          ' Incisive centrale
        ElseIf dist < 0.05F Then
            tooth = 2          ' Incisive latérale
        ElseIf dist < 0.08F Then
            tooth = 3          ' Canine
        ElseIf dist < 0.115F Then
            tooth = 4          ' Prémolaire 1
        ElseIf dist < 0.155F Then
            tooth = 5          ' Prémolaire 2
        ElseIf dist < 0.205F Then
            tooth = 6          ' Molaire 1
        ElseIf dist < 0.255F Then
            tooth = 7          ' Molaire 2
        Else
            tooth = 8          ' Molaire 3
        End If
        Dim q As Integer
        If topMandible Then
            q = If(rightSide, 1, 2)
        Else
            q = If(rightSide, 4, 3)
        End If
        ' Quadrant digit then tooth digit, e.g. a center just left of the midline in the upper
        ' half gives "11".
        Return String.Format("{0}{1}", q, tooth)
    End Function

    ''' <summary>
    ''' Resout le chemin du modele ONNX.
    ''' Priorite : dossier de l'application, puis C:\FENNEDEX\IA,
    ''' puis partage reseau du serveur configure.
    ''' </summary>
    Public Function ResoudreCheminModele() As String
        ' A blank server name falls back to the host name "Server" for the UNC candidates.
        Dim serveur = If(String.IsNullOrWhiteSpace(PublicVar.ServerName), "Server", PublicVar.ServerName)

        ' 1) dossier de l'application (IA\modeles puis IA)
        ' 2) emplacement serveur : C:\FENNEDEX\IA\modeles puis C:\FENNEDEX\IA
        ' 3) partage reseau : \\serveur\FENNEDEX\IA\... puis \\serveur\IA\...
        Dim candidats As New List(Of String) From {
            ModelePathLocal,
            Path.Combine(Application.StartupPath, "IA\dentex_yolov8s.onnx"),
            Path.Combine(Application.StartupPath, "IA\modeles\pano_dents.onnx"),
            Path.Combine(Application.StartupPath, "IA\pano_dents.onnx"),
            ModelePathServer,
            "C:\FENNEDEX\IA\dentex_yolov8s.onnx",
            "C:\FENNEDEX\IA\modeles\pano_dents.onnx",
            "C:\FENNEDEX\IA\pano_dents.onnx",
            $"\\{serveur}\FENNEDEX\IA\modeles\dentex_yolov8s.onnx",
            $"\\{serveur}\FENNEDEX\IA\dentex_yolov8s.onnx",
            $"\\{serveur}\FENNEDEX\IA\modeles\pano_dents.onnx",
            $"\\{serveur}\FENNEDEX\IA\pano_dents.onnx",
            $"\\{serveur}\IA\modeles\dentex_yolov8s.onnx",
            $"\\{serveur}\IA\dentex_yolov8s.onnx"
        }

        ' The first existing path in list order wins, so a copy next to the application shadows
        ' the C:\FENNEDEX and network-share copies.
        For Each candidat In candidats
            If File.Exists(candidat) Then Return candidat
        Next

        ' The message lists three of the fourteen candidates; the search above checks them all.
        Throw New FileNotFoundException("Modèle IA ONNX introuvable. Emplacements vérifiés :" & vbCrLf &
            $"- {ModelePathLocal}" & vbCrLf &
            $"- \\{serveur}\FENNEDEX\IA\modeles\dentex_yolov8s.onnx" & vbCrLf &
            $"- \\{serveur}\FENNEDEX\IA\dentex_yolov8s.onnx")
    End Function

    ''' <summary>
    ''' Execute l'inference YOLOv8 sur une image et retourne les detections
    ''' </summary>
    Public Function AnalyserRadio(cheminRadio As String, Optional seuilConfiance As Single = 0.2F) As List(Of DetectionIA)
        Dim detections As New List(Of DetectionIA)

        ' Resolved before the image is opened, so a missing model throws FileNotFoundException
        ' before any image work.
        Dim modelePath = ResoudreCheminModele()

        ' Charger et redimensionner l'image a 640x640 pour YOLOv8
        Dim w, h As Integer
        ' NCHW layout: batch of one, three colour planes, 640 rows, 640 columns.
        Dim inputTensor As New DenseTensor(Of Single)(New Integer() {1, 3, 640, 640})

        ' The original width and height are kept to scale boxes from the 640 grid back to source
        ' pixels.
        Using origine As New Bitmap(cheminRadio)
            w = origine.Width
            h = origine.Height

            Using resized As New Bitmap(640, 640, Drawing.Imaging.PixelFormat.Format24bppRgb)
                Using g As Graphics = Graphics.FromImage(resized)
                    g.Clear(Color.Black)
                    g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBilinear
                    g.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
                    ' The image is stretched to the full square without keeping its aspect ratio,
                    ' so horizontal and vertical scale factors differ later.
                    g.DrawImage(origine, New Rectangle(0, 0, 640, 640))
                End Using

                Dim bmp As Rectangle = New Rectangle(0, 0, 640, 640)
                ' 24bpp locked data stores each pixel as B, G, R bytes; rows are addressed by
                ' stride rather than width*3 because GDI+ rows can be padded.
                Dim data = resized.LockBits(bmp, Imaging.ImageLockMode.ReadOnly, Imaging.PixelFormat.Format24bppRgb)
                Dim stride = data.Stride
                Dim buffer(stride * 640 - 1) As Byte
                Runtime.InteropServices.Marshal.Copy(data.Scan0, buffer, 0, buffer.Length)
                ' Unlocked right after the copy; the loop below reads only the managed buffer.
                resized.UnlockBits(data)

                ' Normaliser en [0,1] et passer des pixels BGR au tensor RGB (CHW)
                For y As Integer = 0 To 639
                    Dim rowOffset As Integer = y * stride
                    For x As Integer = 0 To 639
                        ' Byte offset of the pixel's blue byte, e.g. y=1, x=2 with a 1920-byte
                        ' stride gives 1920+6=1926.
                        Dim idx As Integer = rowOffset + x * 3
                        Dim b As Single = buffer(idx) / 255.0F
                        Dim g As Single = buffer(idx + 1) / 255.0F
                        Dim r As Single = buffer(idx + 2) / 255.0F
                        inputTensor(0, 0, y, x) = r
                        inputTensor(0, 1, y, x) = g
                        inputTensor(0, 2, y, x) = b
                    Next
                Next
            End Using
        End Using

        ' The session is created and disposed on every call, so the model is reloaded for each
        ' analysis.
        Using session As New InferenceSession(modelePath)
            ' Only the first declared input receives the tensor.
            Dim inputName As String = session.InputMetadata.Keys.First()
            Dim inputs As New List(Of NamedOnnxValue) From {
                NamedOnnxValue.CreateFromTensor(inputName, inputTensor)
            }

            Using results As IDisposableReadOnlyCollection(Of DisposableNamedOnnxValue) = session.Run(inputs)
                ' Only the first model output is decoded.
                Dim outputTensor As Tensor(Of Single) = results.First().AsTensor(Of Single)()

                ' YOLOv8 output shape: (1, 4 + num_classes, num_anchors) ou (1, num_anchors, 4 + num_classes)
                Dim dims As Integer() = outputTensor.Dimensions.ToArray()
                Dim data As Single() = outputTensor.ToArray()

                ' Facteurs de retour de la grille 640x640 (image etiree) vers l'image d'origine
                Dim inputW As Single = w / 640.0F
                Dim inputH As Single = h / 640.0F

                ' The smaller of the two trailing dimensions is taken as the channel count, e.g. a
                ' (1, 8, 8400) output takes this branch with 4 classes.
                If dims(1) < dims(2) Then
                    ' Format YOLOv8 brut (sans NMS) : (1, 4+num_classes, num_anchors)
                    Dim numClasses As Integer = dims(1) - 4
                    Dim numAnchors As Integer = dims(2)

                    For a As Integer = 0 To numAnchors - 1
                        For c As Integer = 0 To numClasses - 1
                            ' Channel-major indexing: channel k of anchor a sits at
                            ' k*numAnchors+a, e.g. class 1 of anchor 10 with 8400 anchors is index
                            ' 5*8400+10=42010.
                            Dim confidence As Single = data((4 + c) * numAnchors + a)
                            ' Scores already in [0,1] are used as they are; anything outside that
                            ' range goes through Sigmoid.
                            Dim conf = If(confidence > 1 OrElse confidence < 0, Sigmoid(confidence), confidence)
                            ' Each class that passes the threshold becomes its own detection, so
                            ' one anchor can yield several boxes with different labels.
                            If conf >= seuilConfiance Then
                                Dim cx As Single = data(0 * numAnchors + a)
                                Dim cy As Single = data(1 * numAnchors + a)
                                Dim bw As Single = data(2 * numAnchors + a)
                                Dim bh As Single = data(3 * numAnchors + a)

                                ' Mapping lineaire : grille modele 640 -> image d'origine
                                Dim px As Integer = CInt((cx - bw / 2) * inputW)
                                Dim py As Integer = CInt((cy - bh / 2) * inputH)
                                Dim pw As Integer = CInt(bw * inputW)
                                Dim ph As Integer = CInt(bh * inputH)

                                ' The tooth is estimated from the rounded box center before the
                                ' clamping below.
                                Dim dentEstimee = EstimerDentFDI(px + pw / 2.0F, py + ph / 2.0F, w, h)

                                ' X and Y are clamped to at least 0 and L and H to at least 10, so
                                ' boxes leaving the top-left edge are shifted but keep their size.
                                detections.Add(New DetectionIA With {
                                    .Classe = If(c < ClassesLabels.Length, ClassesLabels(c), "Dent"),
                                    .Dent = dentEstimee,
                                    .Score = conf,
                                    .X = Math.Max(0, px),
                                    .Y = Math.Max(0, py),
                                    .L = Math.Max(10, pw),
                                    .H = Math.Max(10, ph)
                                })
                            End If
                        Next
                    Next
                Else
                    ' Format transposé : (1, num_anchors, 4 + num_classes)
                    Dim numAnchors As Integer = dims(1)
                    Dim numClasses As Integer = dims(2) - 4

                    For a As Integer = 0 To numAnchors - 1
                        ' Row-major layout: each anchor's 4+num_classes values are contiguous,
                        ' starting at a*dims(2).
                        Dim row As Integer = a * dims(2)
                        For c As Integer = 0 To numClasses - 1
                            ' Class scores follow the four box values in the anchor's row.
                            Dim confidence As Single = data(row + 4 + c)
                            Dim conf = If(confidence > 1 OrElse confidence < 0, Sigmoid(confidence), confidence)
                            If conf >= seuilConfiance Then
                                Dim cx As Single = data(row + 0)
                                Dim cy As Single = data(row + 1)
                                Dim bw As Single = data(row + 2)
                                Dim bh As Single = data(row + 3)

                                ' Mapping lineaire : grille modele 640 -> image d'origine
                                Dim px As Integer = CInt((cx - bw / 2) * inputW)
                                Dim py As Integer = CInt((cy - bh / 2) * inputH)
                                Dim pw As Integer = CInt(bw * inputW)
                                Dim ph As Integer = CInt(bh * inputH)

                                Dim dentEstimee = EstimerDentFDI(px + pw / 2.0F, py + ph / 2.0F, w, h)

                                detections.Add(New DetectionIA With {
                                    .Classe = If(c < ClassesLabels.Length, ClassesLabels(c), "Dent"),
                                    .Dent = dentEstimee,
                                    .Score = conf,
                                    .X = Math.Max(0, px),
                                    .Y = Math.Max(0, py),
                                    .L = Math.Max(10, pw),
                                    .H = Math.Max(10, ph)
                                })
                            End If
                        Next
                    Next
                End If
            End Using
        End Using

        ' Non-Maximum Suppression
        Return AppliquerNMS(detections, 0.45F)
    End Function

    ''' <summary>
    ''' Greedy per-class NMS: repeatedly keep the highest-scoring box and drop boxes of the same
    ''' class whose IoU with it exceeds the threshold. Boxes of different classes never suppress
    ''' each other. Example: two 100x100 "Caries" boxes offset 20 px horizontally overlap 8000 over
    ''' a union of 12000, IoU 0.67 &gt; 0.45, so the lower one is dropped.
    ''' </summary>
    Private Function AppliquerNMS(boxes As List(Of DetectionIA), iouThreshold As Single) As List(Of DetectionIA)
        Dim results As New List(Of DetectionIA)
        ' OrderByDescending is stable, so tied scores keep detection order.
        Dim sorted = boxes.OrderByDescending(Function(b) b.Score).ToList()

        While sorted.Count > 0
            Dim best = sorted(0)
            results.Add(best)
            sorted.RemoveAt(0)

            sorted.RemoveAll(Function(b)
                                 If b.Classe <> best.Classe Then Return False
                                 Dim x1 = Math.Max(best.X, b.X)
                                 Dim y1 = Math.Max(best.Y, b.Y)
                                 Dim x2 = Math.Min(best.X + best.L, b.X + b.L)
                                 Dim y2 = Math.Min(best.Y + best.H, b.Y + b.H)
                                 Dim interW = Math.Max(0, x2 - x1)
                                 Dim interH = Math.Max(0, y2 - y1)
                                 Dim interArea = interW * interH
                                 Dim unionArea = best.L * best.H + b.L * b.H - interArea
                                 ' A zero union counts as no overlap, which keeps the box.
                                 Dim iou = If(unionArea > 0, CSng(interArea) / CSng(unionArea), 0.0F)
                                 Return iou > iouThreshold
                             End Function)
        End While

        Return results
    End Function

    ''' <summary>
    ''' Genere le compte-rendu de diagnostic (JSON)
    ''' </summary>
    Public Function GenererCompteRenduJson(detections As List(Of DetectionIA)) As String
        ' Each class fills its section; deep caries and periapical lesions also add a line to the
        ' urgency list.
        Dim cavites As New List(Of String)
        Dim lesions As New List(Of String)
        Dim incluses As New List(Of String)
        Dim traitements As New List(Of String)

        ' Sorting by score puts the most confident finding first in every section.
        For Each d In detections.OrderByDescending(Function(x) x.Score)
            Dim dentRef As String = If(Not String.IsNullOrEmpty(d.Dent), "Dent " & d.Dent, "Secteur")
            ' CInt rounds to nearest even on halves, e.g. a score of 0.875 gives 88.
            Dim pourcent As Integer = CInt(d.Score * 100)

            ' Labels other than the four known classes, such as "Dent", are counted in
            ' observations but appear in no section.
            Select Case d.Classe
                Case "Deep Caries"
                    cavites.Add($"{dentRef} (Carie profonde / Pulpaire - {pourcent}%)")
                    traitements.Add($"Traitement d'urgence carie profonde sur {dentRef}")

                Case "Caries"
                    cavites.Add($"{dentRef} (Carie amélo-dentinaire - {pourcent}%)")

                Case "Periapical Lesion"
                    lesions.Add($"{dentRef} (Lésion périapicale / Abcès - {pourcent}%)")
                    traitements.Add($"Vérification endodontique lésion périapicale sur {dentRef}")

                Case "Impacted"
                    incluses.Add($"{dentRef} (Dent incluse / semi-incluse - {pourcent}%)")

            End Select
        Next

        ' The anonymous type's property names become the JSON keys; the empty arrays serialize as
        ' [], so every key is always present.
        Dim cr As New With {
                .dents_absentes = New String() {},
                .caries = cavites,
                .dents_fissurees = New String() {},
                .dents_devitalisees = New String() {},
                .abces = lesions,
                .implants = New String() {},
                .couronnes = New String() {},
                .dents_incluses = incluses,
                .bridges = New String() {},
                .observations = $"Analyse radiologique IA : {detections.Count} anomalie(s) détectée(s) (Caries, Lésions, Inclusions).",
                .urgences = traitements
            }

        Return JsonConvert.SerializeObject(cr)
    End Function

    ''' <summary>
    ''' Genere le rapport HTML complet avec image annotee
    ''' </summary>
    Public Function GenererHtml(cheminRadio As String, nomPatient As String,
                                detections As List(Of DetectionIA)) As String
        ' The original dimensions set the SVG viewBox, so detection coordinates in source pixels
        ' line up with the image at any display width.
        Dim largeur, hauteur As Integer
        Using img As Image = Image.FromFile(cheminRadio)
            largeur = img.Width
            hauteur = img.Height
        End Using

        ' The file's bytes are embedded as they are, so the report needs no other files beside it.
        Dim radioBase64 = Convert.ToBase64String(File.ReadAllBytes(cheminRadio))
        ' Invariant culture keeps percentage formatting independent of the machine's regional
        ' settings.
        Dim fr = Globalization.CultureInfo.InvariantCulture

        Dim sb As New System.Text.StringBuilder()
        sb.AppendLine("<!DOCTYPE html><html lang='fr'><head><meta charset='utf-8'>")
        sb.AppendLine("<title>Diagnostic IA - Radio panoramique</title>")
        sb.AppendLine("<style>")
        sb.AppendLine("body{font-family:Segoe UI,Arial,sans-serif;margin:0;background:#f4f6f8;color:#222}")
        sb.AppendLine("header{background:#0d47a1;color:#fff;padding:14px 24px}")
        sb.AppendLine("main{padding:20px 24px;max-width:1400px;margin:auto}")
        sb.AppendLine(".radio{position:relative;background:#000;border-radius:8px;overflow:hidden}")
        sb.AppendLine(".radio img{width:100%;display:block}")
        sb.AppendLine(".radio svg{position:absolute;top:0;left:0;width:100%;height:100%}")
        sb.AppendLine("table{border-collapse:collapse;width:100%;background:#fff;margin-top:20px;border-radius:4px;overflow:hidden;box-shadow:0 1px 3px rgba(0,0,0,0.1)}")
        sb.AppendLine("th,td{padding:10px 14px;border-bottom:1px solid #e0e0e0;text-align:left}")
        sb.AppendLine("th{background:#e3eaf3;font-weight:600}")
        sb.AppendLine("</style></head><body>")
        ' The patient name is HTML-encoded; the timestamp is the generation time, not the
        ' radiograph's.
        sb.AppendLine("<header><h2>Diagnostic IA - Radio panoramique</h2><div>Patient : " &
                      System.Net.WebUtility.HtmlEncode(nomPatient) & " - " & DateTime.Now.ToString("dd/MM/yyyy HH:mm") & "</div></header>")
        sb.AppendLine("<main>")

        sb.AppendLine("<div class='radio'>")
        sb.AppendLine("<img src='data:image/png;base64," & radioBase64 & "'>")
        sb.AppendLine("<svg viewBox='0 0 " & largeur & " " & hauteur & "'>")
        For Each d In detections
            Dim col = CouleurClasse(d.Classe)
            sb.AppendLine("<rect x='" & d.X & "' y='" & d.Y & "' width='" & d.L & "' height='" & d.H & "' fill='none' stroke='" & col & "' stroke-width='4'/>")
            ' The label sits 8 units above the box top, so for boxes near the top edge it can fall
            ' outside the hidden-overflow area.
            sb.AppendLine("<text x='" & d.X & "' y='" & (d.Y - 8) & "' fill='" & col & "' font-size='26' font-weight='bold'>" &
                          System.Net.WebUtility.HtmlEncode(If(Not String.IsNullOrEmpty(d.Dent), "Dent " & d.Dent & " - " & d.Classe, d.Classe) & " (" & (d.Score * 100).ToString("0", fr) & "%)") &
                          "</text>")
        Next
        sb.AppendLine("</svg></div>")

        sb.AppendLine("<table><tr><th>Dent FDI</th><th>Anomalie</th><th>Confiance</th><th>Coordonnées</th></tr>")
        ' The table is sorted by score, while the SVG keeps the order returned by AppliquerNMS.
        For Each d In detections.OrderByDescending(Function(x) x.Score)
            sb.AppendLine("<tr><td><b>" & System.Net.WebUtility.HtmlEncode(d.Dent) & "</b></td>" &
                          "<td>" & System.Net.WebUtility.HtmlEncode(d.Classe) & "</td>" &
                          "<td>" & (d.Score * 100).ToString("0", fr) & " %</td>" &
                          "<td>" & d.X & ", " & d.Y & ", " & d.L & ", " & d.H & "</td></tr>")
        Next
        sb.AppendLine("</table>")

        sb.AppendLine("</main></body></html>")
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Lance l'analyse complete et ouvre le rapport HTML dans le navigateur par defaut
    ''' </summary>
    Public Sub OuvrirRapport(cheminRadio As String, nomPatient As String)
        ' Exceptions from a missing model or unreadable image propagate to the caller; no report
        ' file is written in that case.
        Dim detections As List(Of DetectionIA) = AnalyserRadio(cheminRadio, 0.2F)
        Dim html As String = GenererHtml(cheminRadio, nomPatient, detections)
        ' A GUID file name lets repeated reports coexist; the file is not deleted here.
        Dim fichierTemp As String = Path.Combine(System.IO.Path.GetTempPath(), "fennedex_ia_" & Guid.NewGuid().ToString("N") & ".html")
        ' UTF-8 without a byte-order mark, matching the page's meta charset.
        System.IO.File.WriteAllText(fichierTemp, html, New System.Text.UTF8Encoding(False))
        ' UseShellExecute is needed to open an .html file with the default browser rather than run
        ' it.
        ' Mono on Linux hands no file to the desktop opener that way, so xdg-open is called there.
        If Environment.OSVersion.Platform = PlatformID.Unix Then Process.Start("xdg-open", """" & fichierTemp & """") Else Process.Start(New ProcessStartInfo(fichierTemp) With {.UseShellExecute = True})
    End Sub

End Module

''' <summary>
''' Context menu whose mouse wheel moves the selection one item per wheel event, whatever the
''' delta's size.
''' </summary>
Public Class ScrollableContextMenuStrip
    Inherits ContextMenuStrip

    Public Sub New()
        ' Rien à faire ici
    End Sub

    Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
        MyBase.OnMouseWheel(e)

        ' Only the sign of Delta counts; zero changes nothing.
        If e.Delta > 0 Then
            ' Molette vers le haut
            SelectPreviousItem()
        ElseIf e.Delta < 0 Then
            ' Molette vers le bas
            SelectNextItem()
        End If
    End Sub

    Private Sub SelectNextItem()
        ' With nothing selected IndexOf returns -1, so scrolling down selects the first item.
        Dim currentIndex As Integer = Me.Items.IndexOf(GetSelectedItem())
        ' Stops at the last item; there is no wrap-around.
        If currentIndex < Me.Items.Count - 1 Then
            Me.Items(currentIndex + 1).Select()
        End If
    End Sub

    Private Sub SelectPreviousItem()
        ' With nothing selected the index is -1, so scrolling up does nothing.
        Dim currentIndex As Integer = Me.Items.IndexOf(GetSelectedItem())
        If currentIndex > 0 Then
            Me.Items(currentIndex - 1).Select()
        End If
    End Sub

    ''' <summary>
    ''' Linear scan returning the first selected item, or Nothing when none is selected.
    ''' </summary>
    Private Function GetSelectedItem() As ToolStripItem
        For Each item As ToolStripItem In Me.Items
            If item.Selected Then
                Return item
            End If
        Next
        Return Nothing
    End Function
End Class
Module temp
    ''' <summary>
    ''' The parameters are untyped, so they are Object. newName is a folder name, not a path, and
    ''' RenameDirectory keeps the folder in the same parent. A missing folder does nothing and shows
    ''' no message.
    ''' </summary>
    Public Sub changefoldername(oldPath, newName)
        Try
            ' Renomme le dossier s'il existe
            If IO.Directory.Exists(oldPath) Then
                My.Computer.FileSystem.RenameDirectory(oldPath, newName)
                MsgBox("done")
            End If

        Catch ex As Exception
            ' Handle any errors
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub
End Module
