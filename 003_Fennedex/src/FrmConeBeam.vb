' Opens a folder holding a cone-beam CT series, reads its patient text file and its DICOM images,
' and shows a translucent 3D rendering beside axial, coronal and sagittal slices. On Shown, the
' patient text is read on the UI thread, then Charger runs on a worker to decode files in parallel
' into a sorted stack of 16-bit slices, picks density bounds from a histogram and resamples to a
' byte volume of at most about 200 cells per axis. InitApresChargement then sets the sliders and
' draws everything. Slice views read the full-resolution stack through a window lookup table. The
' 3D view ray-casts the byte volume, drawing a half-resolution preview on each interaction and a
' full render once the 250 ms timer fires.
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports FellowOakDicom
Imports FellowOakDicom.Imaging

Public Class FrmConeBeam

    ' ============================================================
    '  Radio cone beam / scanner : visionneuse 3D volumetrique
    '  Volume 3D translucide (type OsiriX) et 3 coupes MPR
    '  (axiale, coronale, sagittale), avec reglage de seuil.
    ' ============================================================

    Private ReadOnly _dossier As String
    ''' <summary>
    ''' Count of files processed so far, shared by the parallel readers and incremented only through
    ''' Interlocked.
    ''' </summary>
    Private _fait As Integer

    ' Volume original (une tranche = un tableau 1D de W*H pixels)
    Private vol As Short()()
    ''' <summary>
    ''' Slice width and height in pixels and number of slices in the full-resolution stack.
    ''' </summary>
    Private W, H, N As Integer
    ''' <summary>
    ''' Physical spacing in mm of columns, rows and slices, used to size the resampled volume and
    ''' the slice aspect.
    ''' </summary>
    Private sx, sy, sz As Double
    ''' <summary>
    ''' Lowest and highest rescaled value over the whole stack; the lookup table is indexed by value
    ''' minus vMin.
    ''' </summary>
    Private vMin, vMax As Integer
    ''' <summary>
    ''' Raw values mapped to 0 and 255 in the byte volume, taken from the 1 % and 99.8 % points of
    ''' the histogram.
    ''' </summary>
    Private pLo, pHi As Integer        ' bornes de correction de la densite
    ''' <summary>
    ''' Byte volume laid out x fastest, then y, then z, so a voxel sits at x + nx*y + nx*ny*z.
    ''' </summary>
    Private vol3 As Byte()             ' volume 3D sous-echantillonne (0..255)
    Private nx, ny, nz As Integer      ' dimensions du volume 3D

    ''' <summary>
    ''' Grey level for each raw value from vMin to vMax, rebuilt by MajLut whenever brightness or
    ''' contrast changes.
    ''' </summary>
    Private lut As Byte()              ' table de luminosite/contraste
    ''' <summary>
    ''' Current axial slice, coronal row and sagittal column, kept within 0..N-1, 0..H-1 and 0..W-1
    ''' by Defiler.
    ''' </summary>
    Private idxAx, idxCo, idxSa As Integer

    ' camera de la vue 3D
    Private yaw As Double
    ''' <summary>
    ''' Yaw turns the camera about the volume z axis and pitch then tilts it about the rotated
    ''' horizontal axis, both in radians.
    ''' </summary>
    Private pitch As Double
    ''' <summary>
    ''' Zoom divides the ray spacing, so 2.0 makes objects twice as large; the wheel keeps it
    ''' between 0.4 and 6.
    ''' </summary>
    Private zoom As Double = 1.0
    ''' <summary>
    ''' True between a left-button press and its release on the 3D view; lastX and lastY hold the
    ''' previous pointer position.
    ''' </summary>
    Private drag As Boolean
    Private lastX, lastY As Integer

    ''' <summary>
    ''' Only stores the folder and builds the controls; loading starts from the Shown handler, so
    ''' the window appears before the long work.
    ''' </summary>
    Public Sub New(ByVal dossier As String)
        _dossier = dossier
        InitUI()
    End Sub

    ' ------------------------------------------------------------------
    '  Construction de l'interface
    ' ------------------------------------------------------------------
    Private Sub InitUI()
        ' The trailing backslash is trimmed first so GetFileName returns the folder's own name
        ' rather than an empty string.
        Me.Text = "FENNEDEX Free - Radio Cone Beam - " & Path.GetFileName(_dossier.TrimEnd("\"c))
        Me.Size = New Size(1300, 820)
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.BackColor = Color.FromArgb(28, 28, 30)
        Me.ForeColor = Color.White
        Me.Font = New Font("Segoe UI", 9)

        ' Disposition : 3D a gauche + 3 coupes a droite
        Dim grille As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .RowCount = 3}
        ' Left column gets 60 % for the 3D view; the right column stacks the three slices at one
        ' third of the height each.
        grille.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 60))
        grille.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 40))
        For i As Integer = 0 To 2
            grille.RowStyles.Add(New RowStyle(SizeType.Percent, 33.33F))
        Next

        ' Images
        For Each img In New ZoneImage() {pb3D, pbAx, pbCo, pbSa}
            img.Dock = DockStyle.Fill
            img.Margin = New Padding(2)
            ' The 3D view stretches so that half-resolution previews fill the box; slices use Zoom
            ' to keep their proportions.
            img.SizeMode = If(img Is pb3D, PictureBoxSizeMode.StretchImage, PictureBoxSizeMode.Zoom)
        Next
        ' The 3D view spans all three rows, so it sits beside the whole stack of slices.
        grille.Controls.Add(pb3D, 0, 0) : grille.SetRowSpan(pb3D, 3)
        grille.Controls.Add(pbAx, 1, 0)
        grille.Controls.Add(pbCo, 1, 1)
        grille.Controls.Add(pbSa, 1, 2)

        ' Panneau de controle a droite
        Dim panneau As New Panel With {.Dock = DockStyle.Right, .Width = 242,
                                       .BackColor = Color.FromArgb(40, 40, 44)}
        Etiq(panneau, "Mode d'affichage 3D", 12)
        cboMode.DropDownStyle = ComboBoxStyle.DropDownList
        cboMode.Items.AddRange(New Object() {"Os (surface 3D)", "MIP (projection maximale)", "Rayons X (cumul)"})
        ' Index 0, 1 and 2 are read in Rendu3D as surface, maximum projection and cumulative
        ' attenuation.
        cboMode.SelectedIndex = 0
        cboMode.Left = 12 : cboMode.Top = 32 : cboMode.Width = 215
        panneau.Controls.Add(cboMode)

        Etiq(panneau, "Seuil 3D (densité visible)", 70)
        ' Threshold range 0..255 matches the byte volume, so the slider value compares directly
        ' with voxel values.
        ConfTb(tbSeuil, panneau, 90, 255, 110)
        Etiq(panneau, "Luminosité des coupes", 140)
        ' Level and width sliders run 0..1000 as thousandths of the full value range vMin..vMax;
        ' see MajLut.
        ConfTb(tbNiveau, panneau, 160, 1000, 500)
        Etiq(panneau, "Contraste des coupes", 210)
        ConfTb(tbLargeur, panneau, 230, 1000, 500)

        ' Each button sets absolute angles: a quarter turn of yaw gives a side view and minus a
        ' quarter turn of pitch looks from above.
        Bouton(panneau, "Vue de face", 290, Sub() Vue(0, 0))
        Bouton(panneau, "Profil droit", 324, Sub() Vue(Math.PI / 2, 0))
        Bouton(panneau, "Profil gauche", 358, Sub() Vue(-Math.PI / 2, 0))
        Bouton(panneau, "Vue de dessus", 392, Sub() Vue(0, -Math.PI / 2))
        Bouton(panneau, "Réinitialiser", 426, Sub()
                                                  zoom = 1.0 : Vue(0, 0)
                                              End Sub)

        ' Fixed top keeps this help text below the last button at 426 + 28.
        Dim ind As New Label With {.Left = 12, .Top = 474, .Width = 215, .Height = 110, .ForeColor = Color.Silver,
                                   .Text = "3D : glisser = tourner, molette = zoom, double-clic = réinitialiser." & vbCrLf & vbCrLf &
                                           "Coupes : molette = défiler (Ctrl = x10)." & vbCrLf & vbCrLf &
                                           "Si l'os apparaît trop épais ou trop fin, ajustez le seuil 3D."}
        panneau.Controls.Add(ind)

        ' Bandeau du haut : informations patient
        Dim bandeau As New Panel With {.Dock = DockStyle.Top, .Height = 52, .BackColor = Color.FromArgb(0, 121, 140)}
        lblInfo.Dock = DockStyle.Fill
        lblInfo.ForeColor = Color.White
        lblInfo.Font = New Font("Segoe UI", 9.5F, FontStyle.Bold)
        lblInfo.TextAlign = ContentAlignment.MiddleLeft
        lblInfo.Padding = New Padding(12, 0, 0, 0)
        bandeau.Controls.Add(lblInfo)

        Dim pied As New Panel With {.Dock = DockStyle.Bottom, .Height = 26}
        lblEtat.Dock = DockStyle.Fill
        lblEtat.TextAlign = ContentAlignment.MiddleLeft
        lblEtat.ForeColor = Color.Silver
        pgb.Dock = DockStyle.Right : pgb.Width = 260
        pgb.Minimum = 0 : pgb.Maximum = 100
        pied.Controls.Add(lblEtat) : pied.Controls.Add(pgb)

        ' Controls added later are docked first, so the top banner and bottom bar span the full
        ' width, the right panel takes its strip, and the grid fills what remains.
        Me.Controls.Add(grille)
        Me.Controls.Add(panneau)
        Me.Controls.Add(pied)
        Me.Controls.Add(bandeau)

        ' One-shot debounce timer: Planifier restarts it on each event, and only 250 ms without
        ' new events lets the full-quality render run.
        tmr.Interval = 250
        AddHandler tmr.Tick, Sub(s, e)
                                 ' Stopped on its first tick, so each burst of events ends in
                                 ' exactly one full render.
                                 tmr.Stop()
                                 Rendu3D(False)
                             End Sub

        ' Interaction 3D
        AddHandler pb3D.MouseDown, AddressOf Pb3D_MouseDown
        AddHandler pb3D.MouseMove, AddressOf Pb3D_MouseMove
        AddHandler pb3D.MouseUp, AddressOf Pb3D_MouseUp
        AddHandler pb3D.MouseWheel, AddressOf Pb3D_MouseWheel
        ' Focusing on hover lets the picture box receive wheel events without a click first.
        AddHandler pb3D.MouseEnter, Sub(s, e) pb3D.Focus()
        AddHandler pb3D.DoubleClick, Sub(s, e)
                                         zoom = 1.0 : Vue(0, 0)
                                     End Sub
        AddHandler pb3D.Resize, Sub(s, e)
                                    ' Resizing only re-renders once the volume exists, since
                                    ' Rendu3D needs vol3.
                                    If vol3 IsNot Nothing Then Planifier()
                                End Sub

        ' Defilement des coupes a la molette
        AddHandler pbAx.MouseWheel, Sub(s, e) Defiler(0, e.Delta)
        AddHandler pbCo.MouseWheel, Sub(s, e) Defiler(1, e.Delta)
        AddHandler pbSa.MouseWheel, Sub(s, e) Defiler(2, e.Delta)
        AddHandler pbAx.MouseEnter, Sub(s, e) pbAx.Focus()
        AddHandler pbCo.MouseEnter, Sub(s, e) pbCo.Focus()
        AddHandler pbSa.MouseEnter, Sub(s, e) pbSa.Focus()

        ' A mode change renders at full quality at once instead of going through the preview and
        ' timer.
        AddHandler cboMode.SelectedIndexChanged, Sub(s, e) Rendu3D(False)
        AddHandler tbSeuil.Scroll, Sub(s, e) Planifier()
        ' Brightness and contrast only affect the slice views, so they rebuild the table and the
        ' three slices but not the 3D view.
        AddHandler tbNiveau.Scroll, AddressOf FenetrageChange
        AddHandler tbLargeur.Scroll, AddressOf FenetrageChange
    End Sub

    ''' <summary>
    ''' Adds a fixed-position caption at the given vertical offset in the side panel.
    ''' </summary>
    Private Sub Etiq(ByVal parent As Control, ByVal txt As String, ByVal y As Integer)
        parent.Controls.Add(New Label With {.Text = txt, .Left = 12, .Top = y, .Width = 215, .Height = 18, .ForeColor = Color.Gainsboro})
    End Sub

    ''' <summary>
    ''' Sets up a trackbar from 0 to maxi with its start value; Value is set after Maximum so it is
    ''' inside the range.
    ''' </summary>
    Private Sub ConfTb(ByVal tb As TrackBar, ByVal parent As Control, ByVal y As Integer, ByVal maxi As Integer, ByVal valeur As Integer)
        tb.Left = 6 : tb.Top = y : tb.Width = 225 : tb.Height = 40
        tb.Minimum = 0 : tb.Maximum = maxi : tb.Value = valeur : tb.TickStyle = TickStyle.None
        parent.Controls.Add(tb)
    End Sub

    ''' <summary>
    ''' The lambda captures the action, so each button runs its own command with the click arguments
    ''' ignored.
    ''' </summary>
    Private Sub Bouton(ByVal parent As Control, ByVal txt As String, ByVal y As Integer, ByVal action As Action)
        Dim bo As New Button With {.Text = txt, .Left = 12, .Top = y, .Width = 215, .Height = 28,
                                   .FlatStyle = FlatStyle.Flat, .BackColor = Color.FromArgb(0, 121, 140),
                                   .ForeColor = Color.White}
        bo.FlatAppearance.BorderSize = 0
        AddHandler bo.Click, Sub(s, e) action()
        parent.Controls.Add(bo)
    End Sub

    ''' <summary>
    ''' Sets the camera angles and redraws at full resolution immediately.
    ''' </summary>
    Private Sub Vue(ByVal yawV As Double, ByVal pitchV As Double)
        yaw = yawV : pitch = pitchV
        Rendu3D(False)
    End Sub

    Private Sub FenetrageChange(ByVal sender As Object, ByVal e As EventArgs)
        ' MajLut must run first because MajMPR reads the grey levels from the table.
        MajLut() : MajMPR(0) : MajMPR(1) : MajMPR(2)
    End Sub

    ''' <summary>
    ''' Draws a quick half-resolution preview now and restarts the timer so a full render follows
    ''' once events stop for 250 ms.
    ''' </summary>
    Private Sub Planifier()
        Rendu3D(True)
        tmr.Stop() : tmr.Start()
    End Sub

    ''' <summary>
    ''' Safe to call from worker threads: BeginInvoke queues the update onto the UI thread, and pct
    ''' is clamped to the bar's 0..100 range.
    ''' </summary>
    Private Sub Progres(ByVal pct As Integer, ByVal txt As String)
        ' Skips the update once the form is closed or before it has a window handle, as
        ' BeginInvoke needs a live handle.
        If Me.IsDisposed OrElse Not Me.IsHandleCreated Then Return
        ' Any exception from BeginInvoke is ignored, so a progress update can never stop the
        ' loading.
        Try
            Me.BeginInvoke(CType(Sub()
                                     pgb.Value = Math.Max(0, Math.Min(100, pct))
                                     lblEtat.Text = txt
                                 End Sub, MethodInvoker))
        Catch
        End Try
    End Sub

    ' ------------------------------------------------------------------
    '  Lecture des informations patient (fichier texte du dossier)
    ' ------------------------------------------------------------------
    Private Sub LireInfosTexte()
        Dim infos As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        ' Takes the first text file found anywhere under the folder; the order among several
        ' depends on the file system.
        Dim fich = Directory.GetFiles(_dossier, "*.txt", SearchOption.AllDirectories).FirstOrDefault()
        If fich Is Nothing Then
            lblInfo.Text = "Aucun fichier texte d'informations trouvé dans ce dossier."
            Return
        End If

        Dim octets = File.ReadAllBytes(fich)
        Dim texte As String
        Try
            ' The decoder set to throw on invalid bytes makes non-UTF-8 files fall through to the
            ' Windows-1252 code page.
            texte = New System.Text.UTF8Encoding(False, True).GetString(octets)
        Catch
            texte = System.Text.Encoding.GetEncoding(1252).GetString(octets)
        End Try
        ' Removes a leading byte-order mark so the first key matches when looked up.
        texte = texte.TrimStart(ChrW(&HFEFF))

        For Each ligne As String In texte.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim p As Integer = ligne.IndexOf(":"c)
            ' Splits at the first colon, so values may hold colons (such as times); lines without
            ' a colon or starting with one are skipped, and a repeated key keeps its last value.
            If p > 0 Then infos(ligne.Substring(0, p).Trim()) = ligne.Substring(p + 1).Trim()
        Next

        ' Missing keys yield an empty string, so the banner always builds.
        Dim f = Function(k As String) If(infos.ContainsKey(k), infos(k), "")
        Dim acqu = f("Acquisition Date")
        Dim d As DateTimeOffset
        ' Dates that parse are shown as day/month/year hour:minute; anything else is shown as
        ' written.
        If DateTimeOffset.TryParse(acqu, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then
            acqu = d.ToString("dd/MM/yyyy HH:mm")
        End If

        ' Carets in the name are shown as spaces.
        lblInfo.Text = "Patient : " & f("Name").Replace("^", " ") & "      Naissance : " & f("Birthday") &
                       "      N° : " & f("Chart No") & vbCrLf &
                       "Type : " & f("Image Type") & "      kVp : " & f("kVp") & "      mA : " & f("mA") &
                       "      DAP : " & f("DAP") & "      Acquisition : " & acqu
    End Sub

    ' ------------------------------------------------------------------
    '  Chargement de la serie DICOM + construction du volume 3D
    ' ------------------------------------------------------------------
    Private Sub Charger()
        ' Prefers .dcm files; if none exist, every file except .txt is tried, and unreadable ones
        ' are dropped by LireFichier's caller.
        Dim fichiers = Directory.GetFiles(_dossier, "*.dcm", SearchOption.AllDirectories)
        If fichiers.Length = 0 Then
            fichiers = Directory.GetFiles(_dossier, "*", SearchOption.AllDirectories).Where(Function(f) Not f.EndsWith(".txt", StringComparison.OrdinalIgnoreCase)).ToArray()
        End If
        ' Errors thrown here reach the Shown handler, which shows the message and closes the form.
        If fichiers.Length = 0 Then Throw New Exception("Aucun fichier DICOM trouvé dans ce dossier.")

        Dim bag As New Collections.Concurrent.ConcurrentBag(Of Coupe)
        _fait = 0
        ' Files are decoded in parallel into a thread-safe bag; a file that throws is skipped
        ' silently but still counts toward progress.
        Parallel.ForEach(fichiers, Sub(f)
                                       Try
                                           LireFichier(f, bag)
                                       Catch
                                       End Try
                                       Dim k = Threading.Interlocked.Increment(_fait)
                                       ' Progress is posted every 8 files and on the last one,
                                       ' with reading filling 0 to 70 % of the bar.
                                       If k Mod 8 = 0 OrElse k = fichiers.Length Then
                                           Progres(CInt(k * 70 / fichiers.Length), "Lecture des images : " & k & " / " & fichiers.Length)
                                       End If
                                   End Sub)

        ' An empty bag means every file failed or had no usable pixels.
        If bag.Count = 0 Then Throw New Exception("Aucune image DICOM lisible (formats compressés non supportés ?).")

        ' On ne garde que la serie la plus representee (memes dimensions)
        Dim groupe = bag.GroupBy(Function(c) c.W & "x" & c.H).OrderByDescending(Function(g) g.Count()).First()
        ' Sorted by position along the slice normal; Ord breaks ties, keeping frames of one
        ' multi-frame file in frame order.
        Dim liste = groupe.OrderBy(Function(c) c.Pos).ThenBy(Function(c) c.Ord).ToList()
        If liste.Count < 2 Then Throw New Exception("Ce dossier ne contient pas de série volumétrique (au moins 2 coupes nécessaires).")

        Progres(72, "Préparation du volume...")
        W = liste(0).W : H = liste(0).H : N = liste.Count
        sx = liste(0).Sx : sy = liste(0).Sy
        ' Slice spacing is the total span divided by the gaps; for example 400 slices spread from
        ' 0 to 79.8 mm give 0.2 mm.
        sz = Math.Abs(liste(N - 1).Pos - liste(0).Pos) / (N - 1)
        ' When every slice has the same position the span is 0, so spacing falls back to the slice
        ' thickness, then to the column spacing.
        If sz < 0.0001 Then sz = If(liste(0).Ep > 0, liste(0).Ep, sx)

        ReDim vol(N - 1)
        ' The stack shares each slice's array with its Coupe; no pixels are copied.
        For i = 0 To N - 1 : vol(i) = liste(i).Data : Next

        ' amplitude des intensites
        vMin = Integer.MaxValue : vMax = Integer.MinValue
        For i = 0 To N - 1
            Dim t = vol(i)
            For j = 0 To t.Length - 1
                Dim v = t(j)
                If v < vMin Then vMin = v
                If v > vMax Then vMax = v
            Next
        Next
        ' At least 1 so the histogram and lookup divisions never divide by zero when all values
        ' are equal.
        Dim amp As Integer = Math.Max(1, vMax - vMin)

        ' Detection automatique des bornes de densite utile (exclut le bruit
        ' de fond de l'air, qui fausserait le seuil et les coupes) : on
        ' retient les centiles 1 % et 99,8 % de l'histogramme.
        Progres(80, "Analyse de la densité...")
        Dim hist(4095) As Long
        For i = 0 To N - 1
            Dim t = vol(i)
            For j = 0 To t.Length - 1
                ' Each value falls into one of 4096 bins by its place between vMin and vMax; the
                ' product stays below 65536 * 4095, within Integer.
                hist((t(j) - vMin) * 4095 \ amp) += 1
            Next
        Next
        Dim totPix As Long = CLng(W) * H * N, cum As Long = 0
        Dim iLo As Integer = 0, iHi As Integer = 4095, okLo As Boolean = False
        For bb = 0 To 4095
            cum += hist(bb)
            ' The lower bound is the first bin where the running total reaches 1 % of all pixels,
            ' and is set only once.
            If Not okLo AndAlso cum >= totPix * 0.01 Then iLo = bb : okLo = True
            ' The upper bound is the first bin reaching 99.8 %; if that is never met it stays at
            ' the last bin.
            If cum >= totPix * 0.998 Then iHi = bb : Exit For
        Next
        ' Bins map back to raw values; for example with vMin = -1000, amp = 4000 and iLo = 100,
        ' pLo = -1000 + 400000 \ 4095 = -903.
        pLo = vMin + CInt(CLng(iLo) * amp \ 4095)
        pHi = vMin + CInt(CLng(iHi) * amp \ 4095)
        ' If the percentiles collapse to one value the full range is used, and a still-empty range
        ' is widened to one unit.
        If pHi <= pLo Then pLo = vMin : pHi = vMax : If pHi <= pLo Then pHi = pLo + 1

        ' Construction du volume 3D sous-echantillonne
        Progres(88, "Construction du modèle 3D...")
        Dim tx As Double = W * sx, ty As Double = H * sy, tz As Double = N * sz
        ' Cell size is the largest physical extent over 200, so the longest axis gets about 200
        ' cells; 512 × 0.2 mm in-plane and 400 × 0.2 mm slices give 0.512 mm cells and 200 × 200 ×
        ' 156.
        Dim voxel As Double = Math.Max(tx, Math.Max(ty, tz)) / 200.0
        ' Each axis keeps at least 2 cells, so the central differences in the renderer have
        ' neighbours.
        Dim nbX As Integer = Math.Max(2, CInt(tx / voxel))
        Dim nbY As Integer = Math.Max(2, CInt(ty / voxel))
        Dim nbZ As Integer = Math.Max(2, CInt(tz / voxel))
        Dim volume(nbX * nbY * nbZ - 1) As Byte
        ' Raw values are mapped so pLo becomes 0 and pHi becomes 255, and Cl clamps values
        ' outside.
        Dim fenR As Double = Math.Max(1, pHi - pLo), fenL As Integer = pLo

        ' Tables de sous-echantillonnage : chaque voxel du volume 3D prend
        ' le pixel central de sa cellule. Les indices (x, y) ne dependent
        ' pas de la coupe z : ils sont calcules une seule fois ici.
        Dim tabX(nbX - 1) As Integer, tabY(nbY - 1) As Integer
        For px3 = 0 To nbX - 1
            ' Cell centre converted back to a pixel column; with 0.512 mm cells and 0.2 mm pixels,
            ' cell 0 reads column CInt(1.28) = 1, and Min guards the last cell against rounding
            ' past W-1.
            tabX(px3) = Math.Min(W - 1, CInt(((px3 + 0.5) * voxel) / sx))
        Next
        For py3 = 0 To nbY - 1
            tabY(py3) = Math.Min(H - 1, CInt(((py3 + 0.5) * voxel) / sy))
        Next

        ' Each z plane is written by one task into its own region of the array, so the parallel
        ' writes never overlap.
        Parallel.For(0, nbZ, Sub(z)
                                 ' Picks the source slice nearest the centre of this z cell,
                                 ' clamped to the last slice.
                                 Dim tr = vol(Math.Min(N - 1, CInt(((z + 0.5) * voxel) / sz)))
                                 For y = 0 To nbY - 1
                                     Dim dy = tabY(y) * W
                                     Dim ydata As Integer = nbX * (y + nbY * z)
                                     For x = 0 To nbX - 1
                                         volume(ydata + x) = Cl((CInt(tr(tabX(x) + dy)) - fenL) * 255.0 / fenR)
                                     Next
                                 Next
                             End Sub)

        ' vol3 is published only once filled, since the resize handler and MajLut check it to know
        ' loading is done.
        vol3 = volume : nx = nbX : ny = nbY : nz = nbZ
        Progres(100, "Terminé")
    End Sub

    Private Sub LireFichier(ByVal chemin As String, ByVal bag As Collections.Concurrent.ConcurrentBag(Of Coupe))
        ' Decodes one file; returns without adding anything when the image has no pixels or a
        ' layout this viewer does not handle.
        Dim ds As DicomDataset = DicomFile.Open(chemin).Dataset
        If Not ds.Contains(DicomTag.PixelData) Then Return
        If ds.InternalTransferSyntax.IsEncapsulated Then
            ' Compressed transfer syntaxes are converted to uncompressed explicit little endian so
            ' frames can be read as raw bytes below.
            Dim tc As New FellowOakDicom.Imaging.Codec.DicomTranscoder(ds.InternalTransferSyntax, DicomTransferSyntax.ExplicitVRLittleEndian, Nothing, Nothing)
            ds = tc.Transcode(ds)
        End If
        Dim pix = DicomPixelData.Create(ds)
        ' Only single-channel images of 8 or 16 bits per sample are kept.
        If pix.SamplesPerPixel <> 1 Then Return
        Dim bits = pix.BitsAllocated
        If bits <> 8 AndAlso bits <> 16 Then Return
        Dim signe = (pix.PixelRepresentation = PixelRepresentation.Signed)
        Dim larg = pix.Width : Dim haut = pix.Height : Dim nf = pix.NumberOfFrames
        ' Values are stored after the rescale slope and intercept; a zero slope is replaced by 1
        ' so values are not all flattened.
        Dim slope = ds.GetSingleValueOrDefault(DicomTag.RescaleSlope, 1.0)
        Dim inter = ds.GetSingleValueOrDefault(DicomTag.RescaleIntercept, 0.0)
        If slope = 0 Then slope = 1.0
        Dim sxx = 0.3, syy = 0.3
        If ds.Contains(DicomTag.PixelSpacing) Then
            Dim p = ds.GetValues(Of Double)(DicomTag.PixelSpacing)
            ' Pixel spacing lists the row spacing first, so the first value is the vertical
            ' spacing and the second the horizontal; 0.3 mm is used when it is absent.
            If p.Length >= 2 Then syy = p(0) : sxx = p(1)
        End If
        Dim ep = ds.GetSingleValueOrDefault(DicomTag.SliceThickness, 0.0)
        ' Slice thickness falls back to spacing between slices; it is used for the multi-frame
        ' step and for sz when positions do not differ.
        If ep <= 0 Then ep = ds.GetSingleValueOrDefault(DicomTag.SpacingBetweenSlices, 0.0)
        Dim nrm As Double() = {0, 0, 1}
        If ds.Contains(DicomTag.ImageOrientationPatient) Then
            Dim o = ds.GetValues(Of Double)(DicomTag.ImageOrientationPatient)
            If o.Length >= 6 Then
                ' The cross product of the row and column direction cosines gives the slice
                ' normal; without orientation the z axis is assumed.
                nrm = {o(1) * o(5) - o(2) * o(4), o(2) * o(3) - o(0) * o(5), o(0) * o(4) - o(1) * o(3)}
            End If
        End If
        Dim pos As Double = 0 : Dim aPos = False
        If ds.Contains(DicomTag.ImagePositionPatient) Then
            Dim p = ds.GetValues(Of Double)(DicomTag.ImagePositionPatient)
            ' Position along the normal is the dot product of the image origin with it, so slices
            ' sort correctly whatever their tilt.
            If p.Length >= 3 Then pos = p(0) * nrm(0) + p(1) * nrm(1) + p(2) * nrm(2) : aPos = True
        End If
        Dim ord = ds.GetSingleValueOrDefault(DicomTag.InstanceNumber, 0)
        ' Without an image position the instance number serves as the position.
        If Not aPos Then pos = ord
        ' In multi-frame files frames are spaced by the thickness, or by the column spacing if
        ' none is given.
        Dim pas = If(ep > 0, ep, sxx)
        Dim plan = larg * haut
        For f = 0 To nf - 1
            Dim d = pix.GetFrame(f).Data
            ' Frames shorter than width × height × bytes per sample are skipped rather than read
            ' past their end.
            If d.Length < plan * (bits \ 8) Then Continue For
            Dim arr(plan - 1) As Short
            For i = 0 To plan - 1
                Dim val As Integer
                If bits = 8 Then
                    val = d(i)
                Else
                    ' Two bytes are assembled little endian; for signed data values above 32767
                    ' wrap negative, so 65535 becomes -1.
                    val = d(2 * i) Or (CInt(d(2 * i + 1)) << 8)
                    If signe AndAlso val > 32767 Then val -= 65536
                End If
                Dim v As Double = val * slope + inter
                ' The rescaled value is clamped to the Short range before storing, so large slopes
                ' or intercepts saturate instead of overflowing.
                If v > 32767 Then v = 32767
                If v < -32768 Then v = -32768
                arr(i) = CShort(v)
            Next
            Dim c As New Coupe
            c.W = larg : c.H = haut : c.Sx = sxx : c.Sy = syy : c.Ep = ep
            ' Single-frame files keep their own position; frame f of a multi-frame file is placed
            ' at pos + f × step.
            c.Pos = If(nf > 1, pos + f * pas, pos)
            ' Instance number times 100000 plus frame index orders by instance first, then frame,
            ' as a tie-breaker for equal positions.
            c.Ord = CLng(ord) * 100000 + f
            c.Data = arr
            bag.Add(c)
        Next
    End Sub

    ' ------------------------------------------------------------------
    '  Initialisation apres chargement des donnees
    ' ------------------------------------------------------------------
    Private Sub InitApresChargement()
        pgb.Visible = False
        ' Each slice view starts at the middle of its axis.
        idxAx = N \ 2 : idxCo = H \ 2 : idxSa = W \ 2
        Dim amp As Double = Math.Max(1, vMax - vMin)
        Dim c = (pLo + pHi) / 2.0
        Dim larg = pHi - pLo
        ' Sliders are set from the detected density bounds; with vMin = -1000, vMax = 3000, pLo =
        ' -500 and pHi = 2500 the level becomes 1000 → 500 and the width 3000 → 750.
        tbNiveau.Value = CInt(Math.Max(0, Math.Min(1000, (c - vMin) / amp * 1000.0)))
        tbLargeur.Value = CInt(Math.Max(1, Math.Min(1000, larg / amp * 1000.0)))
        ' The table must exist before the slices are drawn, since MajMPR returns early without it.
        MajLut()
        lblEtat.Text = String.Format("{0} coupes  |  {1} x {2} pixels  |  pas : {3:0.###} x {4:0.###} mm",
                                     N, W, H, sx, sz)
        MajMPR(0) : MajMPR(1) : MajMPR(2)
        Rendu3D(False)
    End Sub

    Private Sub MajLut()
        ' Does nothing before loading ends, because vMin and vMax are not yet known.
        If vol3 Is Nothing Then Return
        Dim amp As Integer = Math.Max(1, vMax - vMin)
        ' Turns the sliders back into raw values: level is vMin plus its fraction of the range,
        ' width is at least 1.
        Dim niveau As Double = vMin + tbNiveau.Value / 1000.0 * amp
        Dim lg As Double = Math.Max(1.0, tbLargeur.Value / 1000.0 * amp)
        Dim bas As Double = niveau - lg / 2.0
        ' One entry per value from vMin to vMax, amp + 1 entries, so every value of the stack has
        ' an index.
        ReDim lut(amp)
        For v As Integer = 0 To amp
            ' Linear ramp: values at or below level - width/2 are black, values at or above level
            ' + width/2 are white.
            lut(v) = Cl(((v + vMin) - bas) / lg * 255.0)
        Next
    End Sub

    Private Sub Defiler(ByVal plan As Integer, ByVal delta As Integer)
        If vol Is Nothing Then Return
        ' Each wheel event moves one step whatever the size of the delta; only the sign is used.
        Dim pas As Integer = If(delta > 0, 1, -1)
        ' Steps are multiplied by ten only when Ctrl is the sole modifier held.
        If Control.ModifierKeys = Keys.Control Then pas *= 10
        Select Case plan
            Case 0 : idxAx = Math.Max(0, Math.Min(N - 1, idxAx + pas))
            Case 1 : idxCo = Math.Max(0, Math.Min(H - 1, idxCo + pas))
            Case Else : idxSa = Math.Max(0, Math.Min(W - 1, idxSa + pas))
        End Select
        MajMPR(plan)
    End Sub

    Private Sub MajMPR(ByVal plan As Integer)
        If vol Is Nothing OrElse lut Is Nothing Then Return
        ' Plane 0 is axial, 1 coronal and anything else sagittal, the same numbering as Defiler
        ' and CoupeBmp.
        Dim zone = If(plan = 0, pbAx, If(plan = 1, pbCo, pbSa))
        Dim bmp = CoupeBmp(plan)
        Dim ancien = zone.Image
        zone.Image = bmp
        ' The old bitmap is released only after the new one is assigned, so the control never
        ' holds a disposed image.
        If ancien IsNot Nothing Then ancien.Dispose()
    End Sub

    Private Function CoupeBmp(ByVal plan As Integer) As Bitmap
        ' Reformatted views get one row per N × sz / sx pixel widths, so their height is in
        ' proportion to the stack's depth; 400 slices of 0.2 mm at 0.2 mm pixels give 400 rows.
        Dim aspect As Integer = Math.Max(1, CInt((N * sz / sx)))
        Dim bw, bh As Integer, c As String
        Select Case plan
            Case 0 : bw = W : bh = H : c = "Axiale  " & (idxAx + 1) & " / " & N
            Case 1 : bw = W : bh = aspect : c = "Coronale  " & (idxCo + 1) & " / " & H
            ' Sagittal images run along the rows of the stack, so their width is H.
            Case Else : bw = H : bh = aspect : c = "Sagittale  " & (idxSa + 1) & " / " & W
        End Select
        Dim rgb(bw * bh * 4 - 1) As Byte
        For y = 0 To bh - 1
            Dim t As Short() = Nothing
            ' For coronal and sagittal views row 0 takes the last slice in sorted order, so higher
            ' positions along the normal appear at the top.
            If plan = 0 Then t = vol(idxAx) Else t = vol(N - 1 - Math.Min(N - 1, y * N \ bh))
            For x = 0 To bw - 1
                Dim v As Integer
                If plan = 0 Then
                    v = t(x + W * y)
                ElseIf plan = 1 Then
                    ' Coronal reads row idxCo of each slice; sagittal reads column idxSa, stepping
                    ' W per image column.
                    v = t(x + W * idxCo)
                Else
                    v = t(idxSa + W * x)
                End If
                ' Lookup index is value minus vMin, always within the table since every value lies
                ' between vMin and vMax.
                Dim g = lut(v - vMin)
                Dim k = (y * bw + x) * 4
                ' Grey is written to the blue, green and red bytes with full alpha.
                rgb(k) = g : rgb(k + 1) = g : rgb(k + 2) = g : rgb(k + 3) = 255
            Next
        Next
        Dim bmp As New Bitmap(bw, bh, PixelFormat.Format32bppArgb)
        Dim bd = bmp.LockBits(New Rectangle(0, 0, bw, bh), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb)
        ' One block copy works because the 32-bit format has no row padding, so the stride equals
        ' width × 4.
        Marshal.Copy(rgb, 0, bd.Scan0, rgb.Length)
        bmp.UnlockBits(bd)
        Using gr = Graphics.FromImage(bmp)
            gr.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            ' The caption font grows with the image height, with 9 points as the minimum.
            Using f = New Font("Segoe UI", Math.Max(9, bh \ 26), FontStyle.Bold)
                gr.DrawString(c, f, Brushes.Yellow, 6, 4)
            End Using
        End Using
        Return bmp
    End Function

    ' ------------------------------------------------------------------
    '  Interaction avec la vue 3D
    ' ------------------------------------------------------------------
    Private Sub Pb3D_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button = MouseButtons.Left Then
            ' Starts a rotation; the pointer position is kept so each move applies only the change
            ' since the last event.
            drag = True : lastX = e.X : lastY = e.Y : pb3D.Focus()
        End If
    End Sub

    Private Sub Pb3D_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        If drag Then
            ' Each pixel of pointer motion turns the camera by 0.01 radian; horizontal motion sets
            ' yaw and vertical motion pitch.
            yaw -= (e.X - lastX) * 0.01
            pitch -= (e.Y - lastY) * 0.01
            lastX = e.X : lastY = e.Y
            ' During a drag only the fast preview is drawn, on every move.
            Rendu3D(True)
        End If
    End Sub

    Private Sub Pb3D_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        ' Stopping the timer avoids a second full render after this immediate one.
        If drag Then drag = False : tmr.Stop() : Rendu3D(False)
    End Sub

    Private Sub Pb3D_MouseWheel(ByVal sender As Object, ByVal e As MouseEventArgs)
        ' Each notch scales by 1.1 up or down, then the result is limited to 0.4..6.
        zoom *= If(e.Delta > 0, 1.1, 1 / 1.1)
        zoom = Math.Max(0.4, Math.Min(6.0, zoom))
        Planifier()
    End Sub

    Private Shared Function Rot(ByVal v As Double(), ByVal a As Double(), ByVal ang As Double) As Double()
        ' Rotates v about the unit axis a by ang using Rodrigues' formula: v·cos + (a × v)·sin +
        ' a·(a·v)·(1 - cos).
        Dim c As Double = Math.Cos(ang), s As Double = Math.Sin(ang)
        Dim d As Double = a(0) * v(0) + a(1) * v(1) + a(2) * v(2)
        Dim kx As Double = a(1) * v(2) - a(2) * v(1)
        Dim ky As Double = a(2) * v(0) - a(0) * v(2)
        Dim kz As Double = a(0) * v(1) - a(1) * v(0)
        Return {v(0) * c + kx * s + a(0) * d * (1 - c),
                v(1) * c + ky * s + a(1) * d * (1 - c),
                v(2) * c + kz * s + a(2) * d * (1 - c)}
    End Function

    Private Shared Function Clip(ByVal o As Double, ByVal d As Double, ByVal mx As Double, ByRef t0 As Double, ByRef t1 As Double) As Boolean
        ' Slab test for one axis of the volume box: a ray parallel to the slab hits only if its
        ' origin lies between 0 and mx, leaving t0 and t1 unchanged.
        If Math.Abs(d) < 0.000000001 Then Return (o >= 0 AndAlso o <= mx)
        ' Otherwise the entry and exit parameters of the slab are intersected with the running
        ' interval, and the ray misses once that interval is empty.
        Dim ta As Double = (-o) / d, tb As Double = (mx - o) / d
        If ta > tb Then
            Dim tt As Double = ta : ta = tb : tb = tt
        End If
        If ta > t0 Then t0 = ta
        If tb < t1 Then t1 = tb
        Return t0 <= t1
    End Function

    ''' <summary>
    ''' Clamps to 0..255 before converting, so CByte never receives an out-of-range value; in-range
    ''' fractions are rounded by CByte.
    ''' </summary>
    Private Shared Function Cl(ByVal d As Double) As Byte
        If d < 0 Then Return 0
        If d > 255 Then Return 255
        Return CByte(d)
    End Function

    ' ------------------------------------------------------------------
    '  Rendu du volume 3D (ray-casting + eclairage + translucidite)
    ' ------------------------------------------------------------------
    Private Sub Rendu3D(ByVal rapide As Boolean)
        If vol3 Is Nothing Then Return
        ' A preview renders at half the size in each direction, a quarter of the rays, and steps
        ' 1.7 voxels along each ray instead of 1.
        Dim sous As Integer = If(rapide, 2, 1)
        ' At least 32 × 32 pixels so a tiny or minimised view still gives a valid bitmap.
        Dim lw As Integer = Math.Max(32, pb3D.ClientSize.Width \ sous)
        Dim lh As Integer = Math.Max(32, pb3D.ClientSize.Height \ sous)

        Dim nn As Double() = {0, 0, 1}
        Dim uu As Double() = {1, 0, 0}
        Dim vv As Double() = {0, 0, -1}
        Dim ww As Double() = {0, 1, 0}
        ' The image axes u, v and the ray direction w start as x, -z and y, so the default view
        ' looks along +y with z pointing up in the image; yaw turns all three about z.
        uu = Rot(uu, nn, yaw)
        vv = Rot(vv, nn, yaw)
        ww = Rot(ww, nn, yaw)
        ' Pitch then tilts v and w about the already turned u axis.
        vv = Rot(vv, uu, pitch)
        ww = Rot(ww, uu, pitch)
        ' ux..dz : base orthonormee (u, v = plan de l'image, d = direction des rayons)
        Dim ux = uu(0), uy = uu(1), uz = uu(2)
        Dim vx = vv(0), vy = vv(1), vz = vv(2)
        Dim dx = ww(0), dy = ww(1), dz = ww(2)

        Dim dimX As Integer = nx, dimY As Integer = ny, dimZ As Integer = nz
        Dim strideZ As Integer = dimX * dimY
        Dim volData As Byte() = vol3
        Dim centreX As Double = (dimX - 1) / 2.0, centreY As Double = (dimY - 1) / 2.0, centreZ As Double = (dimZ - 1) / 2.0
        Dim xMax As Integer = dimX - 1, yMax As Integer = dimY - 1, zMax As Integer = dimZ - 1

        Dim diag As Double = Math.Sqrt(CDbl(dimX) * dimX + CDbl(dimY) * dimY + CDbl(dimZ) * dimZ)
        ' Pixel spacing in voxels is chosen so the volume diagonal fits the shorter side of the
        ' image at zoom 1.
        Dim echelle As Double = diag / Math.Min(lw, lh) / zoom
        Dim seuil As Integer = tbSeuil.Value
        ' In surface mode a voxel reaches full opacity at 14 grey levels above the threshold;
        ' opacity rises linearly before that.
        Dim pas As Double = 14.0
        Dim mode As Integer = Math.Max(0, cboMode.SelectedIndex)
        Dim finesse As Double = If(rapide, 1.7, 1.0)
        ' Attenuation per unit is inversely proportional to the diagonal, so the X-ray image keeps
        ' a similar density when the volume's size changes.
        Dim osDense As Double = 25.0 / diag

        Dim rgba(lw * lh * 4 - 1) As Byte

        ' Rows run in parallel, each task writing only its own row of the pixel buffer.
        Parallel.For(0, lh, Sub(py)
                                Dim v0 As Double = (py - lh / 2.0) * echelle
                                For px = 0 To lw - 1
                                    Dim u0 As Double = (px - lw / 2.0) * echelle
                                    ' Rays start on the plane through the volume centre spanned by
                                    ' u and v; t can be negative, so each ray covers the whole box
                                    ' on both sides of that plane.
                                    Dim ox As Double = centreX + u0 * ux + v0 * vx
                                    Dim oy As Double = centreY + u0 * uy + v0 * vy
                                    Dim oz As Double = centreZ + u0 * uz + v0 * vz
                                    Dim t0 As Double = -1.0E+30, t1 As Double = 1.0E+30
                                    ' The three slab tests trim t0..t1 to the part of the ray
                                    ' inside the box; inter is false when it misses.
                                    Dim inter As Boolean = Clip(ox, dx, xMax, t0, t1) AndAlso Clip(oy, dy, yMax, t0, t1) AndAlso Clip(oz, dz, zMax, t0, t1)

                                    Dim rouge As Double = 0, vert As Double = 0, bleu As Double = 0
                                    If mode = 0 Then
                                        ' Mode Os : ray-casting a seuil, ombrage type scanner
                                        rouge = 22.0 : vert = 24.0 : bleu = 28.0
                                        If inter Then
                                            Dim acR As Double = 0, acG As Double = 0, acB As Double = 0, acA As Double = 0
                                            Dim t As Double = t0
                                            Do While t <= t1
                                                ' Samples use the nearest voxel, clamped into the
                                                ' box to absorb rounding at the ends of the
                                                ' interval.
                                                Dim ix = CInt(ox + t * dx), iy = CInt(oy + t * dy), iz = CInt(oz + t * dz)
                                                If ix < 0 Then ix = 0
                                                If iy < 0 Then iy = 0
                                                If iz < 0 Then iz = 0
                                                If ix > xMax Then ix = xMax
                                                If iy > yMax Then iy = yMax
                                                If iz > zMax Then iz = zMax
                                                Dim p As Integer = ix + dimX * iy + strideZ * iz
                                                Dim val As Integer = volData(p)
                                                If val > seuil Then
                                                    Dim da As Double = (val - seuil) / pas
                                                    If da > 1 Then da = 1
                                                    ' normale -> eclairage (ombrage type scanner)
                                                    Dim dif As Double = 0.7
                                                    Dim nxx As Double = 0, nyy As Double = 0, nzz As Double = 0
                                                    ' Central differences need both neighbours, so
                                                    ' voxels on the box faces keep the flat lighting of
                                                    ' 0.7.
                                                    If ix > 0 AndAlso ix < xMax AndAlso iy > 0 AndAlso iy < yMax AndAlso iz > 0 AndAlso iz < zMax Then
                                                        nxx = CDbl(CInt(volData(p + 1)) - CInt(volData(p - 1)))
                                                        nyy = CDbl(CInt(volData(p + dimX)) - CInt(volData(p - dimX)))
                                                        nzz = CDbl(CInt(volData(p + strideZ)) - CInt(volData(p - strideZ)))
                                                        Dim ng As Double = Math.Sqrt(nxx * nxx + nyy * nyy + nzz * nzz)
                                                        If ng > 0.5 Then
                                                            ' Lighting is the cosine between the density
                                                            ' gradient and the ray direction; it is positive
                                                            ' where density rises along the ray, as at a surface
                                                            ' the ray is entering.
                                                            Dim lum As Double = (nxx * dx + nyy * dy + nzz * dz) / ng
                                                            If lum < 0 Then lum = 0
                                                            ' Shaded voxels range from 0.25 facing away to 1.0
                                                            ' facing the viewer; gradients below 0.5 keep the
                                                            ' flat 0.7.
                                                            dif = 0.25 + 0.75 * lum
                                                        End If
                                                    End If
                                                    ' Front-to-back compositing: each sample contributes
                                                    ' its opacity times what is still transparent, in an
                                                    ' ivory bone colour.
                                                    Dim alpha As Double = (1.0 - acA) * da
                                                    acR += alpha * dif * 238.0
                                                    acG += alpha * dif * 230.0
                                                    acB += alpha * dif * 212.0
                                                    acA += alpha
                                                    ' Stops early once 97 % opaque, as further samples
                                                    ' could change the pixel by at most 3 %.
                                                    If acA > 0.97 Then Exit Do
                                                End If
                                                t += finesse
                                            Loop
                                            ' Remaining transparency shows the background colour
                                            ' behind the surface.
                                            rouge = acR + (1.0 - acA) * 22.0
                                            vert = acG + (1.0 - acA) * 24.0
                                            bleu = acB + (1.0 - acA) * 28.0
                                        End If
                                    ElseIf mode = 1 Then
                                        ' MIP : maximum sur le rayon
                                        If inter Then
                                            ' Maximum intensity projection ignores the threshold
                                            ' and shows the densest voxel met along the ray.
                                            Dim mx2 As Integer = 0
                                            Dim t As Double = t0
                                            Do While t <= t1
                                                Dim ix = Math.Max(0, Math.Min(xMax, CInt(ox + t * dx)))
                                                Dim iy = Math.Max(0, Math.Min(yMax, CInt(oy + t * dy)))
                                                Dim iz = Math.Max(0, Math.Min(zMax, CInt(oz + t * dz)))
                                                Dim v = volData(ix + dimX * iy + strideZ * iz)
                                                If v > mx2 Then mx2 = v
                                                t += finesse
                                            Loop
                                            rouge = mx2 : vert = mx2 : bleu = mx2
                                        End If
                                    Else
                                        ' Rayons X : cumul d'attenuation
                                        If inter Then
                                            Dim acc As Double = 0
                                            Dim t As Double = t0
                                            Do While t <= t1
                                                Dim ix = Math.Max(0, Math.Min(xMax, CInt(ox + t * dx)))
                                                Dim iy = Math.Max(0, Math.Min(yMax, CInt(oy + t * dy)))
                                                Dim iz = Math.Max(0, Math.Min(zMax, CInt(oz + t * dz)))
                                                Dim v As Integer = volData(ix + dimX * iy + strideZ * iz)
                                                ' Only density above the threshold attenuates,
                                                ' weighted by the step length so previews and full
                                                ' renders accumulate alike.
                                                If v > seuil Then acc += (v - seuil) * finesse
                                                t += finesse
                                            Loop
                                            ' Accumulated density maps to brightness by 1 - exp(-k
                                            ' × acc / 255), so thin material stays dark and thick
                                            ' bone saturates toward white.
                                            Dim gris As Double = 255.0 * (1.0 - Math.Exp(-osDense * acc / 255.0))
                                            rouge = gris : vert = gris : bleu = gris
                                        End If
                                    End If

                                    Dim k As Integer = (py * lw + px) * 4
                                    ' Bytes go in blue, green, red, alpha order, matching the
                                    ' memory layout of the 32-bit ARGB format.
                                    rgba(k) = Cl(bleu) : rgba(k + 1) = Cl(vert) : rgba(k + 2) = Cl(rouge) : rgba(k + 3) = 255
                                Next
                            End Sub)

        Dim bmp As New Bitmap(lw, lh, PixelFormat.Format32bppArgb)
        Dim bd = bmp.LockBits(New Rectangle(0, 0, lw, lh), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb)
        Marshal.Copy(rgba, 0, bd.Scan0, rgba.Length)
        bmp.UnlockBits(bd)
        Using g = Graphics.FromImage(bmp)
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            ' Font size and position are divided by the reduction factor because the stretched
            ' picture box enlarges a preview back by that factor.
            Using f = New Font("Segoe UI", 9.0F / sous)
                g.DrawString("3D : glisser = tourner  |  molette = zoom", f, Brushes.Gray, 6, lh - 22.0F / sous)
            End Using
        End Using
        Dim ancien = pb3D.Image
        pb3D.Image = bmp
        ' The previous image is disposed only after the replacement is set.
        If ancien IsNot Nothing Then ancien.Dispose()
    End Sub

    ' ------------------------------------------------------------------
    '  Structures internes
    ' ------------------------------------------------------------------
    Private Class ZoneImage : Inherits PictureBox
        ''' <summary>
        ''' Picture box that can take focus, so the MouseEnter handlers can focus it and it receives
        ''' wheel events.
        ''' </summary>
        Public Sub New()
            Me.SetStyle(ControlStyles.Selectable, True)
            Me.TabStop = True
            Me.BackColor = Color.Black
        End Sub
    End Class

    ''' <summary>
    ''' One decoded frame with its geometry; Data holds rescaled values, Pos the place along the
    ''' slice normal and Ord the tie-breaking order.
    ''' </summary>
    Private Class Coupe
        Public Pos As Double
        Public Ord As Long
        Public W, H As Integer
        Public Sx, Sy, Ep As Double
        Public Data As Short()
    End Class

    ''' <summary>
    ''' The UI thread reads the text file, then awaits Charger on a worker; the form stays
    ''' responsive while progress arrives through Progres.
    ''' </summary>
    Private Async Sub FrmConeBeam_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        Try
            LireInfosTexte()
            Await Task.Run(Sub() Charger())
            ' The user may close the window during loading; nothing is touched on a disposed form.
            If Me.IsDisposed Then Exit Sub
            InitApresChargement()
        Catch ex As Exception
            If Me.IsDisposed Then Exit Sub
            ' Any failure, while reading or afterwards, shows its message and closes the viewer.
            MsgBox("Impossible de lire la radio : " & ex.Message, MsgBoxStyle.Exclamation, "Radio Cone Beam")
            Me.Close()
        End Try
    End Sub

    Private Sub FrmConeBeam_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' The timer is stopped first so no render tick runs while the images are released.
        tmr.Stop() : tmr.Dispose()
        For Each z In New ZoneImage() {pb3D, pbAx, pbCo, pbSa}
            If z.Image IsNot Nothing Then z.Image.Dispose() : z.Image = Nothing
        Next
        ' The large arrays are dropped so their memory can be reclaimed.
        vol = Nothing : vol3 = Nothing
    End Sub

End Class
