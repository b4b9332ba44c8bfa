''' <summary>
''' Carries one result as plain properties: two strings, a Single score and four integers, with no
''' logic of its own.
''' </summary>
Public Class DetectionIA
    Public Property Classe As String
    Public Property Dent As String
    Public Property Score As Single
    Public Property X As Integer
    Public Property Y As Integer
    Public Property L As Integer
    Public Property H As Integer
End Class
