Imports FellowOakDicom.Network
Imports System.Data.SqlClient

Namespace DicomServer
''' <summary>
''' Gère le cycle de vie du serveur DICOM PACS intégré à GDENT.
''' Le serveur écoute les connexions des modalités (CT, scanner, radio)
''' via le service GDentDicomService.
''' </summary>
Public Class DicomServerManager

    Private Shared _server As IDicomServer = Nothing

    ''' <summary>Indique si le serveur DICOM est actuellement actif.</summary>
    Public Shared Property EstActif As Boolean = False

    ''' <summary>Port DICOM actuellement utilisé.</summary>
    Public Shared Property PortActuel As Integer = 11112

    ''' <summary>AE Title actuellement utilisé.</summary>
    Public Shared Property AETitleActuel As String = "GDENT_PACS"

    ''' <summary>
    ''' Démarre le serveur DICOM.
    ''' </summary>
    ''' <param name="port">Port TCP (défaut : 11112)</param>
    ''' <param name="aeTitle">AE Title du serveur PACS</param>
    ''' <returns>True si le serveur a démarré avec succès</returns>
    Public Shared Function Demarrer(Optional port As Integer = 0, Optional aeTitle As String = "") As Boolean
        Try
            ' A running server is stopped first so its port is released before a new one is
            ' opened.
            If EstActif Then Arreter()

            ' Charger la config depuis la BDD si non fournie
            ChargerConfig(port, aeTitle)

            ' Démarrer le serveur DICOM avec notre service personnalisé
            _server = FellowOakDicom.Network.DicomServerFactory.Create(Of GDentDicomService)(PortActuel)

            EstActif = True
            Return True
        Catch ex As Exception
            EstActif = False
            ' The port in the message is the one attempted, after the configuration was loaded.
            Throw New Exception("Échec du démarrage du serveur DICOM sur le port " & PortActuel & " : " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Arrête le serveur DICOM proprement.</summary>
    Public Shared Sub Arreter()
        Try
            If Not _server Is Nothing Then
                _server.Dispose()
                _server = Nothing
            End If
        Catch
        Finally
            ' EstActif is reset even when Dispose throws.
            EstActif = False
        End Try
    End Sub

    ''' <summary>Charge la configuration depuis la table DiComConfig de GDENT.</summary>
    Private Shared Sub ChargerConfig(ByRef port As Integer, ByRef aeTitle As String)
        Try
            Using Cnx As New SqlConnection(PublicVar.DataSRC)
                Cnx.Open()
                Using cmd As New SqlCommand("SELECT TOP 1 AETitle, Port FROM DiComConfig", Cnx)
                    Using rd = cmd.ExecuteReader()
                        If rd.Read() Then
                            ' Database values fill only the parameters the caller left unset.
                            If port <= 0 Then port = Convert.ToInt32(rd("Port"))
                            If String.IsNullOrEmpty(aeTitle) Then aeTitle = rd("AETitle").ToString()
                        End If
                    End Using
                End Using
            End Using
        Catch
            ' Garder les valeurs par défaut
        End Try
        If port <= 0 Then port = 11112
        If String.IsNullOrEmpty(aeTitle) Then aeTitle = "GDENT_PACS"
        PortActuel = port
        AETitleActuel = aeTitle
    End Sub

End Class

''' <summary>
''' Enveloppe un IEnumerable en IAsyncEnumerable.
''' </summary>
Public Class AsyncEnumerableWrapper(Of T)
    Implements IAsyncEnumerable(Of T)

    Private ReadOnly _list As IEnumerable(Of T)

    Public Sub New(list As IEnumerable(Of T))
        ' Nothing is treated as an empty sequence.
        _list = If(list, New List(Of T)())
    End Sub

    Public Function GetAsyncEnumerator(Optional cancellationToken As Threading.CancellationToken = Nothing) As IAsyncEnumerator(Of T) _
        Implements IAsyncEnumerable(Of T).GetAsyncEnumerator
        ' Each call returns a new enumerator over the same source.
        Return New AsyncEnumeratorWrapper(Of T)(_list.GetEnumerator())
    End Function
End Class

''' <summary>
''' Enveloppe un IEnumerator synchrone en IAsyncEnumerator.
''' </summary>
Public Class AsyncEnumeratorWrapper(Of T)
    Implements IAsyncEnumerator(Of T)

    Private ReadOnly _enumerator As IEnumerator(Of T)

    Public Sub New(enumerator As IEnumerator(Of T))
        _enumerator = enumerator
    End Sub

    Public ReadOnly Property Current As T Implements IAsyncEnumerator(Of T).Current
        Get
            Return _enumerator.Current
        End Get
    End Property

    Public Function MoveNextAsync() As Threading.Tasks.ValueTask(Of Boolean) _
        Implements IAsyncEnumerator(Of T).MoveNextAsync
        ' The step runs synchronously, and the task is already completed when returned.
        Return New Threading.Tasks.ValueTask(Of Boolean)(_enumerator.MoveNext())
    End Function

    Public Function DisposeAsync() As Threading.Tasks.ValueTask _
        Implements IAsyncDisposable.DisposeAsync
        _enumerator.Dispose()
        Return New Threading.Tasks.ValueTask(Threading.Tasks.Task.CompletedTask)
    End Function
End Class
End Namespace
