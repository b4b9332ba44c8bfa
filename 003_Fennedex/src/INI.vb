' Reads and writes single key values in a Windows INI file through the kernel32 profile API, and
' maps numeric user-type codes to French role labels. The INI functions keep no state, and each
' call goes straight to the file.
Imports System.Runtime.InteropServices
Imports System.Text
Module INI

    ' Importation des fonctions Windows API
    <DllImport("kernel32.dll", EntryPoint:="GetPrivateProfileString", SetLastError:=True)>
    Private Function GetPrivateProfileString(ByVal lpAppName As String,
        ByVal lpKeyName As String, ByVal lpDefault As String,
        ByVal lpReturnedString As StringBuilder, ByVal nSize As Integer,
        ByVal lpFileName As String) As Integer
    End Function

    <DllImport("kernel32.dll", EntryPoint:="WritePrivateProfileString", SetLastError:=True)>
    Private Function WritePrivateProfileString(ByVal lpAppName As String,
        ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Boolean
    End Function

    Public Function ReadINI(ByVal File As String, ByVal Section As String,
        ByVal Key As String) As String
        ' The 500-character buffer caps the result: GetPrivateProfileString copies at most 499
        ' characters plus a terminator, so longer values come back cut short. A missing file,
        ' section or key yields the empty default.
        Dim RetVal As New StringBuilder(500)
        GetPrivateProfileString(Section, Key, "", RetVal, RetVal.Capacity, File)
        Return RetVal.ToString
    End Function

    Public Sub WriteINI(ByVal File As String, ByVal Section As String,
        ByVal Key As String, ByVal Value As String)
        WritePrivateProfileString(Section, Key, Value, File)
    End Sub

    Function UserTypeName(ByVal T)

        ' Codes 1 through 12 each map to one label. Any other value matches no case, and the
        ' untyped function then returns Nothing.
        Select Case T
            Case 1
                UserTypeName = "Administraeur"
            Case 2
                UserTypeName = "Praticien"
            Case 3
                UserTypeName = "Réception"
            Case 4
                UserTypeName = "Comptable"
            Case 5
                UserTypeName = "GRH"
            Case 6
                UserTypeName = "Caissier"
            Case 7
                UserTypeName = "Call Center"
            Case 8
                UserTypeName = "Laboratoire"
            Case 9
                UserTypeName = "MG"
            Case 10
                UserTypeName = "Pharmacie"
            Case 11
                UserTypeName = "Interventionnel"
            Case 12
                UserTypeName = "PM Manager"
        End Select

    End Function
End Module
