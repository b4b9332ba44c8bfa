' Reads the embedded Wilaya and Commune JSON resources to map a name to its id and to fill
' ListeVille with commune names for an id. Each call reads and deserializes its resource again, so
' nothing is cached between calls.
Imports System.Text.Json
Imports System.Text

Module Villes
    Public Class Wilaya
        Public Property id As String
        Public Property code As String
        Public Property name As String
        Public Property ar_name As String
        Public Property longitude As String
        Public Property latitude As String

    End Class
    Public Class Commune
        Public Property id As String
        Public Property post_code As String
        Public Property name As String
        Public Property wilaya_id As String
        Public Property ar_name As String
        Public Property longitude As String
        Public Property latitude As String

    End Class
    Function GetWilayaIdByName(nomWilaya As String) As String
        Dim wilayaByte() As Byte
        wilayaByte = My.Resources.Wilaya
        Dim _wilaya = JsonSerializer.Deserialize(Of List(Of Wilaya))(Encoding.UTF8.GetString(wilayaByte), CType(Nothing, JsonSerializerOptions))
        ' The name is compared ordinally, ignoring case, against both name and ar_name; if several
        ' entries match, the first in resource order is used.
        Dim wilaya As Wilaya = _wilaya.FirstOrDefault(Function(x) String.Equals(x.name, nomWilaya, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(x.ar_name, nomWilaya, StringComparison.OrdinalIgnoreCase))
        ' An unmatched name gives Nothing rather than an empty string.
        If wilaya Is Nothing Then Return Nothing
        Return wilaya.id
    End Function

    Public Sub GetListOfCommune(wilayaID As Integer)
        ' Clearing first makes each call replace the list; with no matching commune, it stays
        ' empty.
        ListeVille.Clear()
        Dim communeByte() As Byte
        communeByte = My.Resources.Commune
        Dim _commune = JsonSerializer.Deserialize(Of List(Of Commune))(Encoding.UTF8.GetString(communeByte), CType(Nothing, JsonSerializerOptions))
        ' Ids are stored as text, so 7 matches wilaya_id "7" but not "07".
        Dim ListOfCommune = (From c In _commune
                             Where c.wilaya_id = wilayaID.ToString
                             Order By c.name Ascending
                             Select (c.name)).ToList
        ListeVille.AddRange(ListOfCommune)
    End Sub
End Module
