' Event data for one DICOM server log entry, timestamped at creation and marked successful unless
' set otherwise.
Namespace DicomServer
Public Class DicomLogEventArgs
    Inherits EventArgs
    Public Property DateHeure As DateTime = DateTime.Now
    Public Property TypeAction As String
    Public Property CallingAE As String
    Public Property Message As String
    Public Property Succes As Boolean = True
    Public Property PatientCode As Integer? = Nothing
End Class
End Namespace
