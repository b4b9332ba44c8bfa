Imports System.Threading.Tasks
Imports System.IO
Imports System.Text
Imports Microsoft.Extensions.Logging
Imports FellowOakDicom
Imports FellowOakDicom.Network
Imports FellowOakDicom.IO.Writer
Imports FellowOakDicom.Imaging
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Namespace DicomServer
    ''' <summary>
    ''' Acts as the DICOM server side for imaging devices. It accepts associations for verification,
    ''' modality worklist queries and any storage SOP class, and answers C-ECHO requests. For C-FIND
    ''' it builds worklist entries from the SQL Patient table. For C-STORE it saves the received
    ''' file and a JPEG preview in a per-patient folder, then records them in DiComRadios. The
    ''' calling AE title is captured once per association and reused by every later store on that
    ''' connection; the connection string is built lazily and cached in PublicVar, so it is shared
    ''' by all connections. Every notable action raises the shared OnLogMessage event, and most also
    ''' go to the DiComLogs table.
    ''' </summary>
    Public Class GDentDicomService
        Inherits DicomService
        Implements IDicomServiceProvider, IDicomCEchoProvider, IDicomCStoreProvider, IDicomCFindProvider

        ''' <summary>
        ''' The base class owns the network stream and the protocol loop; this constructor only
        ''' forwards its arguments.
        ''' </summary>
        Public Sub New(stream As INetworkStream, fallbackEncoding As Encoding, log As ILogger, dependencies As DicomServiceDependencies)
            MyBase.New(stream, fallbackEncoding, log, dependencies)
        End Sub

        ' =========================================================================
        ' EVENEMENTS POUR LE TEMPS RÉEL (NOTIFICATION VB.NET)
        ' =========================================================================
        Public Shared Event OnLogMessage As EventHandler(Of DicomLogEventArgs)
        ''' <summary>
        ''' Both events are Shared, so one subscription covers every connection, and the sender is
        ''' always Nothing. OnRadioRecue fires only after an image has been written to disk and
        ''' inserted into DiComRadios.
        ''' </summary>
        Public Shared Event OnRadioRecue As EventHandler(Of DicomLogEventArgs)

        ' =========================================================================
        ' 1. GESTION DES CONNEXIONS REÇUES
        ' =========================================================================
        ' The calling AE is known only from the association, not from the data sets it brings.
        Private _callingAE As String = ""

        Public Function OnReceiveAssociationRequestAsync(association As DicomAssociation) As Task Implements IDicomServiceProvider.OnReceiveAssociationRequestAsync
            ' Captured here because the received data sets do not carry the sender's AE title;
            ' OnCStoreRequestAsync reads it for every image sent on this association.
            _callingAE = association.CallingAE
            LogToDb("CONNECT", association.CallingAE, "", "Connexion acceptée de l'appareil " & association.CallingAE, True)

            ' Each proposed context is accepted when it is Verification, Modality Worklist Find,
            ' or any SOP class that has a storage category; everything else is rejected
            ' individually, so one unsupported class does not refuse the whole association. Only
            ' the three uncompressed or deflated little-endian transfer syntaxes are offered, so a
            ' context proposed solely with a compressed syntax gets no accepted syntax.
            For Each pc As DicomPresentationContext In association.PresentationContexts
                If pc.AbstractSyntax = DicomUID.Verification OrElse pc.AbstractSyntax = DicomUID.ModalityWorklistInformationModelFind OrElse pc.AbstractSyntax.StorageCategory <> DicomStorageCategory.None Then
                    pc.AcceptTransferSyntaxes(DicomTransferSyntax.ExplicitVRLittleEndian, DicomTransferSyntax.ImplicitVRLittleEndian, DicomTransferSyntax.DeflatedExplicitVRLittleEndian)
                Else
                    pc.SetResult(DicomPresentationContextResult.RejectAbstractSyntaxNotSupported)
                End If
            Next
            ' The accept is sent only after every context has been given a result in the loop
            ' above.
            Return SendAssociationAcceptAsync(association)
        End Function

        Public Function OnReceiveAssociationReleaseRequestAsync() As Task Implements IDicomServiceProvider.OnReceiveAssociationReleaseRequestAsync
            Return SendAssociationReleaseResponseAsync()
        End Function

        Public Sub OnReceiveAbort(source As DicomAbortSource, reason As DicomAbortReason) Implements IDicomServiceProvider.OnReceiveAbort
            ' LogToDb is Shared and cannot read _callingAE, so the AE column stays empty for
            ' aborts.
            LogToDb("ABORT", "", "", "Connexion interrompue : " & reason.ToString(), False)
        End Sub

        Public Sub OnConnectionClosed(exception As Exception) Implements IDicomServiceProvider.OnConnectionClosed
            ' Rien à faire ici pour l'instant.
        End Sub

        ' =========================================================================
        ' 2. LOGIQUE MÉTIER DICOM (C-ECHO, C-STORE, C-FIND)
        ' =========================================================================
        Public Function OnCEchoRequestAsync(request As DicomCEchoRequest) As Task(Of DicomCEchoResponse) Implements IDicomCEchoProvider.OnCEchoRequestAsync
            ' No check is made on the request; every echo is logged and answered with Success.
            LogToDb("C-ECHO", "", "", "Test d'écho DICOM (Ping) réussi", True)
            Return Task.FromResult(New DicomCEchoResponse(request, DicomStatus.Success))
        End Function

        Public Function OnCStoreRequestExceptionAsync(tempFileName As String, e As Exception) As Task Implements IDicomCStoreProvider.OnCStoreRequestExceptionAsync
            ' Called when receiving the C-STORE payload itself fails; the failure is only logged.
            LogToDb("ERROR", "", "", "Exception C-STORE : " & e.Message, False)
            Return Task.CompletedTask
        End Function

        Public Function OnCFindRequestAsync(request As DicomCFindRequest) As IAsyncEnumerable(Of DicomCFindResponse) Implements IDicomCFindProvider.OnCFindRequestAsync
            Return GetWorklistResponses(request)
        End Function

        ''' <summary>
        ''' Every response is built before the first one is sent. If an exception occurs part-way,
        ''' the rows already added are kept and the final Success is still appended, so the
        ''' requester sees a shorter list that ends normally rather than a failure status.
        ''' </summary>
        Private Function GetWorklistResponses(request As DicomCFindRequest) As IAsyncEnumerable(Of DicomCFindResponse)
            ' 🟢 On matérialise la liste immédiatement
            Dim list As New List(Of DicomCFindResponse)

            Try
                ' DICOM wildcards become SQL ones, so a query for "DUP*" turns into LIKE 'DUP%'.
                ' An absent tag yields "", which turns that filter off in
                ' ChargerPatientsPourWorklist.
                Dim filterCode As String = If(request.Dataset.Contains(DicomTag.PatientID), request.Dataset.GetString(DicomTag.PatientID).Trim().Replace("*", "%"), "")
                Dim filterNom As String = If(request.Dataset.Contains(DicomTag.PatientName), request.Dataset.GetString(DicomTag.PatientName).Trim().Replace("*", "%"), "")
                ' Returns at most 50 patients, highest code first, or an empty table if the query
                ' failed.
                Dim dt As DataTable = ChargerPatientsPourWorklist(filterCode, filterNom)

                For Each row As DataRow In dt.Rows
                    ' A null or non-numeric code throws here and sends control to the Catch,
                    ' ending the loop early.
                    Dim codePat As Integer = Convert.ToInt32(row("code"))
                    Dim pName As String = If(IsDBNull(row("patient")), "", row("patient").ToString().Trim())
                    Dim dob As String = ""
                    ' Birth dates use the DICOM DA form yyyyMMdd, so the seventh of March 1985
                    ' gives "19850307".
                    If Not IsDBNull(row("ddn")) Then dob = Convert.ToDateTime(row("ddn")).ToString("yyyyMMdd")
                    ' Mapping: "M" or "1" gives M, "F" or "0" gives F, and anything else,
                    ' including null, stays "O" (other).
                    Dim sexe As String = "O"
                    If Not IsDBNull(row("sexe")) Then
                        Dim rawSexe = row("sexe").ToString().Trim().ToUpper()
                        If rawSexe = "M" OrElse rawSexe = "1" Then sexe = "M"
                        If rawSexe = "F" OrElse rawSexe = "0" Then sexe = "F"
                    End If
                    Dim medNom As String = If(IsDBNull(row("med")), "", row("med").ToString().Trim())

                    Dim responseDs As New DicomDataset()
                    ' Declares Latin-1 so accented patient and physician names are encoded
                    ' correctly in the reply.
                    responseDs.AddOrUpdate(DicomTag.SpecificCharacterSet, "ISO_IR 100")
                    responseDs.AddOrUpdate(DicomTag.PatientID, codePat.ToString())
                    responseDs.AddOrUpdate(DicomTag.PatientName, pName)
                    responseDs.AddOrUpdate(DicomTag.PatientBirthDate, dob)
                    responseDs.AddOrUpdate(DicomTag.PatientSex, sexe)
                    responseDs.AddOrUpdate(DicomTag.ReferringPhysicianName, medNom)

                    ' For patient 42 this gives "ACC42" followed by today's yyyyMMdd, so repeated
                    ' queries on the same day return the same accession number. The Study Instance
                    ' UID on the next line, however, is generated anew on every query.
                    Dim accNum As String = "ACC" & codePat & Date.Now.ToString("yyyyMMdd")
                    responseDs.AddOrUpdate(DicomTag.AccessionNumber, accNum)
                    responseDs.AddOrUpdate(DicomTag.StudyInstanceUID, DicomUID.Generate().UID)

                    ' Each patient gets one scheduled step: modality PX, station AE "RADIO", and a
                    ' start date and time equal to the moment of the query.
                    Dim scheduledStep As New DicomDataset()
                    scheduledStep.AddOrUpdate(DicomTag.Modality, "PX")
                    scheduledStep.AddOrUpdate(DicomTag.ScheduledStationAETitle, "RADIO")
                    scheduledStep.AddOrUpdate(DicomTag.ScheduledProcedureStepStartDate, Date.Now.ToString("yyyyMMdd"))
                    scheduledStep.AddOrUpdate(DicomTag.ScheduledProcedureStepStartTime, Date.Now.ToString("HHmmss"))
                    scheduledStep.AddOrUpdate(DicomTag.ScheduledPerformingPhysicianName, medNom)
                    scheduledStep.AddOrUpdate(DicomTag.ScheduledProcedureStepDescription, "Examen Radiologique")
                    scheduledStep.AddOrUpdate(DicomTag.ScheduledProcedureStepID, "SPS_" & codePat)

                    responseDs.AddOrUpdate(New DicomSequence(DicomTag.ScheduledProcedureStepSequence, scheduledStep))

                    ' 🟢 AJOUT : On remplit la liste au lieu d'utiliser Yield / yield Return
                    list.Add(New DicomCFindResponse(request, DicomStatus.Pending) With {
                        .Dataset = responseDs
                    })
                Next

                ' The count comes from the database rows, so it can exceed the number of responses
                ' actually built if the loop stopped early.
                LogToDb("C-FIND", "", "", $"Worklist demandée : {dt.Rows.Count} patient(s) renvoyé(s)", True)

            Catch ex As Exception
                LogToDb("ERROR", "", "", "Erreur C-FIND Worklist : " & ex.Message, False)
            End Try

            ' 🟢 Envoi du message final de succès
            list.Add(New DicomCFindResponse(request, DicomStatus.Success))

            ' 🟢 RETOUR : On retourne la liste convertie en flux AsyncEnumerable (sans async caché)
            Return New AsyncEnumerableWrapper(Of DicomCFindResponse)(list)

        End Function


        ' =========================================================================
        ' 3. OUTILS INTÉGRÉS : CONFIG, STOCKAGE ET DB
        ' =========================================================================

        Private Shared Function GetConnectionString() As String
            ' Once DataSRC is set by any caller, it is reused by every instance and connection
            ' without reading the INI again.
            If Not String.IsNullOrEmpty(PublicVar.DataSRC) Then Return PublicVar.DataSRC
            Try
                ' 🟢 Valeurs par défaut
                Dim _Server As String = "Server"
                Dim _DB As String = "G5"
                Dim _Inst As String = "SQLEXPRESS"

                ' Each INI key overrides its default only when non-blank, and a failure while
                ' reading leaves the remaining defaults in place.
                Try
                    Dim tempServer = INI.ReadINI(PublicVar.LocalINI, "ConStr", "ServerName")
                    If Not String.IsNullOrWhiteSpace(tempServer) Then _Server = tempServer
                    Dim tempDB = INI.ReadINI(PublicVar.LocalINI, "ConStr", "DB")
                    If Not String.IsNullOrWhiteSpace(tempDB) Then _DB = tempDB
                    Dim tempInst = INI.ReadINI(PublicVar.LocalINI, "ConStr", "Inst")
                    If Not String.IsNullOrWhiteSpace(tempInst) Then _Inst = tempInst
                Catch
                End Try

                ' These parts are published as well; GetDossierStockage builds its fallback share
                ' path from ServerName.
                PublicVar.ServerName = _Server
                PublicVar.DBName = _DB
                PublicVar.Instance = _Inst
                ' The data source combines server and instance, so ServerName "PC1" with Inst
                ' "SQLEXPRESS" gives "PC1\SQLEXPRESS".
                PublicVar.DataSRC = "Data Source=" & _Server & "\" & _Inst & ";Initial Catalog=" & _DB & ";User ID=sa;Password=<password>;TrustServerCertificate=True"
                Return PublicVar.DataSRC
            Catch
                ' This fallback uses the local instance with Windows authentication and is not
                ' cached, so the next call tries again.
                Return "Data Source=.\SQLEXPRESS;Initial Catalog=G5;Integrated Security=True;TrustServerCertificate=True"
            End Try
        End Function

        ''' <summary>
        ''' Uses the first DossierStockage value only if that folder exists right now. An empty
        ''' table, a null value, a missing folder or any database error all fall back to the
        ''' Documents share on PublicVar.ServerName.
        ''' </summary>
        Private Shared Function GetDossierStockage() As String
            Try
                Using con As New SqlConnection(GetConnectionString())
                    con.Open()
                    Using cmd As New SqlCommand("SELECT TOP 1 DossierStockage FROM DiComConfig", con)
                        Dim res = cmd.ExecuteScalar()
                        If res IsNot Nothing AndAlso Not IsDBNull(res) Then
                            Dim dossier As String = res.ToString()
                            If IO.Directory.Exists(dossier) Then Return dossier
                        End If
                    End Using
                End Using
            Catch : End Try
            Return "\\" & PublicVar.ServerName & "\Fennedex\Documents"
        End Function

        ''' <summary>
        ''' Optional text values are turned into "" (modality into "OT"); the study UID, SOP UID and
        ''' file path come from OnCStoreRequestAsync, which always fills them. DateRadio uses the
        ''' application clock, while DateReception uses the SQL server's GETDATE().
        ''' </summary>
        Private Shared Sub EnregistrerRadioDb(patientCode As Integer, patientName As String, studyUID As String, seriesUID As String, sopUID As String, modality As String, description As String, appareil As String, callingAE As String, fichierDcm As String, fichierPreview As String, taille As Long)
            Try
                Using con As New SqlConnection(GetConnectionString())
                    con.Open()
                    Dim sql As String = "INSERT INTO DiComRadios (PatientCode, PatientName, StudyInstanceUID, SeriesInstanceUID, SOPInstanceUID, Modalite, Description, Appareil, CallingAE, DateRadio, DateReception, FichierDcm, FichierPreview, TailleOctets) VALUES (@PatCode, @PatName, @StudyUID, @SeriesUID, @SopUID, @Mod, @Desc, @App, @AE, @DateR, GETDATE(), @Dcm, @Preview, @Taille)"
                    Using cmd As New SqlCommand(sql, con)
                        cmd.Parameters.AddWithValue("@PatCode", patientCode)
                        cmd.Parameters.AddWithValue("@PatName", If(patientName, ""))
                        cmd.Parameters.AddWithValue("@StudyUID", studyUID)
                        cmd.Parameters.AddWithValue("@SeriesUID", If(seriesUID, ""))
                        cmd.Parameters.AddWithValue("@SopUID", sopUID)
                        cmd.Parameters.AddWithValue("@Mod", If(modality, "OT"))
                        cmd.Parameters.AddWithValue("@Desc", If(description, ""))
                        cmd.Parameters.AddWithValue("@App", If(appareil, ""))
                        cmd.Parameters.AddWithValue("@AE", If(callingAE, ""))
                        cmd.Parameters.AddWithValue("@DateR", Date.Now)
                        cmd.Parameters.AddWithValue("@Dcm", fichierDcm)
                        cmd.Parameters.AddWithValue("@Preview", If(fichierPreview, ""))
                        cmd.Parameters.AddWithValue("@Taille", taille)
                        cmd.ExecuteNonQuery()
                    End Using
                End Using
            Catch ex As Exception : Throw : End Try
        End Sub

        ''' <summary>
        ''' WHERE 1=1 lets each optional filter be appended with AND. The code is cast to text, so a
        ''' PatientID pattern of "12%" matches 12, 120 and 1234. Any error is swallowed and yields
        ''' an empty table, so the worklist then carries only the final Success.
        ''' </summary>
        Private Shared Function ChargerPatientsPourWorklist(filterCode As String, filterNom As String) As DataTable
            Dim dt As New DataTable()
            Try
                Using con As New SqlConnection(GetConnectionString())
                    con.Open()
                    Dim sql As String = "SELECT TOP 50 code, patient, ddn, sexe, med FROM Patient WHERE 1=1 "
                    If Not String.IsNullOrEmpty(filterCode) Then sql &= " AND CAST(code AS VARCHAR) LIKE @fCode"
                    If Not String.IsNullOrEmpty(filterNom) Then sql &= " AND patient LIKE @fNom"
                    sql &= " ORDER BY code DESC"

                    Using cmd As New SqlCommand(sql, con)
                        ' Parameters are added under the same conditions as their clauses, which
                        ' keeps the placeholders and the parameters in step.
                        If Not String.IsNullOrEmpty(filterCode) Then cmd.Parameters.AddWithValue("@fCode", filterCode)
                        If Not String.IsNullOrEmpty(filterNom) Then cmd.Parameters.AddWithValue("@fNom", filterNom)
                        Using da As New SqlDataAdapter(cmd)
                            da.Fill(dt)
                        End Using
                    End Using
                End Using
            Catch ex As Exception
            End Try
            Return dt
        End Function

        ''' <summary>
        ''' Replaces every character that is invalid in a file name with "_"; a null input yields
        ''' "".
        ''' </summary>
        Private Shared Function NomFichierValide(valeur As String) As String
            Dim sb As New StringBuilder(If(valeur, ""))
            For Each c As Char In IO.Path.GetInvalidFileNameChars()
                sb.Replace(c, "_"c)
            Next
            Return sb.ToString()
        End Function

        ''' <summary>
        ''' The event is raised before the database insert, so the monitor still sees messages when
        ''' the insert fails. Every error, including one thrown by an event handler, is swallowed,
        ''' so logging never interrupts DICOM handling; a handler exception does skip the insert.
        ''' </summary>
        Private Shared Sub LogToDb(typeAction As String, callingAE As String, ip As String, message As String, succes As Boolean)
            Try
                ' 1. Déclenchement de l'événement VB.NET (Temps Réel pour le Module Monitoring)
                Dim evArgs As New DicomLogEventArgs With {
                    .TypeAction = typeAction,
                    .CallingAE = callingAE,
                    .Message = message,
                    .Succes = succes
                }
                RaiseEvent OnLogMessage(Nothing, evArgs)

                ' 2. Archivage persistant SQL (Classique)
                Using con As New SqlConnection(GetConnectionString())
                    con.Open()
                    Dim sql As String = "INSERT INTO DiComLogs (DateHeure, TypeAction, CallingAE, AppareilIP, Message, Succes) VALUES (GETDATE(), @Type, @AE, @IP, @Msg, @Succes)"
                    Using cmd As New SqlCommand(sql, con)
                        cmd.Parameters.AddWithValue("@Type", typeAction)
                        cmd.Parameters.AddWithValue("@AE", If(callingAE, ""))
                        cmd.Parameters.AddWithValue("@IP", If(ip, ""))
                        cmd.Parameters.AddWithValue("@Msg", If(message, ""))
                        cmd.Parameters.AddWithValue("@Succes", succes)
                        cmd.ExecuteNonQuery()
                    End Using
                End Using
            Catch : End Try
        End Sub

        ' =========================================================================
        ' 4. C-STORE (ASYNCHRONE)
        ' =========================================================================
        Public Async Function OnCStoreRequestAsync(request As DicomCStoreRequest) As Task(Of DicomCStoreResponse) Implements IDicomCStoreProvider.OnCStoreRequestAsync
            ' Any failure in this block is logged and answered with ProcessingFailure instead of
            ' propagating to the library.
            Try
                Dim dataset = request.Dataset
                Dim callingAE As String = _callingAE
                Dim patientId As String = If(dataset.Contains(DicomTag.PatientID), dataset.GetString(DicomTag.PatientID).Trim(), "")
                Dim patientName As String = If(dataset.Contains(DicomTag.PatientName), dataset.GetString(DicomTag.PatientName).Trim(), "")
                ' Missing Study and SOP Instance UIDs are replaced with freshly generated ones, so
                ' the file name and the database row always have a value.
                Dim studyUID As String = If(dataset.Contains(DicomTag.StudyInstanceUID), dataset.GetString(DicomTag.StudyInstanceUID), DicomUID.Generate().UID)
                Dim seriesUID As String = If(dataset.Contains(DicomTag.SeriesInstanceUID), dataset.GetString(DicomTag.SeriesInstanceUID), "")
                Dim sopUID As String = If(dataset.Contains(DicomTag.SOPInstanceUID), dataset.GetString(DicomTag.SOPInstanceUID), DicomUID.Generate().UID)
                Dim modality As String = If(dataset.Contains(DicomTag.Modality), dataset.GetString(DicomTag.Modality), "OT")
                Dim description As String = If(dataset.Contains(DicomTag.StudyDescription), dataset.GetString(DicomTag.StudyDescription), "Radio " & modality)
                Dim stationName As String = If(dataset.Contains(DicomTag.StationName), dataset.GetString(DicomTag.StationName), "")

                ' A missing or non-numeric PatientID leaves patCode at 0, which files the image
                ' under "Inconnus" and stores PatientCode 0.
                Dim patCode As Integer = 0
                Integer.TryParse(patientId, patCode)

                Dim baseDossier As String = GetDossierStockage()
                Dim stockDir As String = If(patCode > 0, IO.Path.Combine(baseDossier, patCode.ToString()), IO.Path.Combine(baseDossier, "Inconnus"))
                If Not IO.Directory.Exists(stockDir) Then IO.Directory.CreateDirectory(stockDir)

                Dim dateFolder As String = Date.Now.ToString("yyyyMMdd_HHmmss")
                ' With modality "PX" and a SOP UID ending in "123456", the name is "Radio_PX_"
                ' plus the timestamp plus "_123456.dcm". A UID shorter than six characters is used
                ' whole because of Math.Max.
                Dim fileName As String = $"Radio_{NomFichierValide(modality)}_{dateFolder}_{NomFichierValide(sopUID.Substring(Math.Max(0, sopUID.Length - 6)))}.dcm"
                Dim fichierDcm As String = IO.Path.Combine(stockDir, fileName)

                ' The DICOM file is written first; the preview, the database row and the events
                ' all depend on it existing.
                Await request.File.SaveAsync(fichierDcm)

                Dim fichierPreview As String = ""
                ' The preview is best effort: the first frame is rendered and saved as a JPEG. Any
                ' failure, for example a data set without pixel data, clears fichierPreview and
                ' lets the store continue.
                Try
                    fichierPreview = IO.Path.Combine(stockDir, IO.Path.GetFileNameWithoutExtension(fileName) & "_preview.jpg")
                    Using previewBmp As Bitmap = New DicomImage(request.File.Dataset, 0).RenderImage(0).AsClonedBitmap(), fs As FileStream = File.Create(fichierPreview)
                        previewBmp.Save(fs, ImageFormat.Jpeg)
                    End Using
                Catch ex As Exception
                    fichierPreview = ""
                End Try

                ' The size recorded is that of the file as saved on disk, not of the received
                ' stream.
                Dim fInfo As New FileInfo(fichierDcm)
                EnregistrerRadioDb(patCode, patientName, studyUID, seriesUID, sopUID, modality, description, stationName, callingAE, fichierDcm, fichierPreview, fInfo.Length)

                ' 3. Déclenchement de l'événement VB.NET (Temps Réel pour le Module Monitoring)
                Dim evRadio As New DicomLogEventArgs With {
                    .TypeAction = "C-STORE",
                    .CallingAE = callingAE,
                    .PatientCode = patCode,
                    .Message = $"Radio reçue ({modality}) pour patient [{patCode}] {patientName} ➔ Enregistrée avec succès.",
                    .Succes = True
                }
                ' Raised directly rather than through LogToDb, so a successful store appears in
                ' the monitor but not in DiComLogs. OnRadioRecue receives the same arguments,
                ' which include PatientCode.
                RaiseEvent OnLogMessage(Nothing, evRadio)
                RaiseEvent OnRadioRecue(Nothing, evRadio)

                Return New DicomCStoreResponse(request, DicomStatus.Success)
            Catch ex As Exception
                LogToDb("ERROR", "", "", "Erreur C-STORE : " & ex.Message, False)
                ' The requester receives a failure status even when the file was already written
                ' before the error.
                Return New DicomCStoreResponse(request, DicomStatus.ProcessingFailure)
            End Try
        End Function
    End Class

End Namespace
