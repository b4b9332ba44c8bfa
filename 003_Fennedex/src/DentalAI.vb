' Sends a radiograph image file as base64 JSON to an analysis HTTP service on port 5001 and turns
' its reply into a structured dental report. The service's "result" text is cut down to the span
' between its first "{" and last "}". That span is deserialized into CompteRenduDentaire, and any
' missing lists are then replaced with empty ones, so callers can iterate without null checks.
' Carie and Abces are the item types of two report lists. File, network, parsing and server errors
' all come back as exceptions carrying a message.
Imports System.Net.Http
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Threading.Tasks

Public Class DentalAI
    Public RadioToAI As String

    ''' <summary>
    ''' RadioToAI is a file path that is read whole into memory. A null or blank ServerName falls
    ''' back to the host "Server". The reply must be JSON with a boolean "success" field; "result"
    ''' holds the analysis text and "error" holds the failure message.
    ''' </summary>
    Public Shared Async Function AnalyserRadio(RadioToAI As String, ServerName As String) As Task(Of CompteRenduDentaire)
        ' Utiliser le serveur passé en paramètre ou 'Server' par défaut
        Dim hostName As String = If(Not String.IsNullOrWhiteSpace(ServerName), ServerName, "Server")
        Dim url As String = "http://" & hostName & ":5001/analyze"

        Try
            Dim json As String = JsonConvert.SerializeObject(New With {
                .image = Convert.ToBase64String(System.IO.File.ReadAllBytes(RadioToAI))
            })
            Dim content As StringContent = New StringContent(json, Encoding.UTF8, "application/json")
            Using client As HttpClient = New HttpClient()
                ' Analysis can be slow, so the client waits up to 120 seconds. Past that,
                ' PostAsync throws, and the generic catch below rewraps it.
                client.Timeout = TimeSpan.FromSeconds(120)
                Dim response As HttpResponseMessage = Await client.PostAsync(url, content)
                ' The HTTP status code is not checked, so a non-JSON error body makes
                ' JObject.Parse throw into the generic catch.
                Dim responseContent As String = Await response.Content.ReadAsStringAsync()
                Dim result As JObject = JObject.Parse(responseContent)

                If result("success").Value(Of Boolean)() Then
                    Dim texte As String = result("result").ToString()
                    ' The outermost braces strip any text around the object. For "Here: {"a":1}
                    ' ok", debut=6 and fin=12, so Substring(6, 7) gives {"a":1}.
                    Dim debut As Integer = texte.IndexOf("{")
                    Dim fin As Integer = texte.LastIndexOf("}")
                    ' When no object is found, the caller still gets a usable report: every list
                    ' is empty and the raw text is kept as Observations.
                    If debut = -1 OrElse fin = -1 Then
                        ' Retourner un compte-rendu vide avec les observations brutes
                        Return New CompteRenduDentaire() With {
                            .DentsAbsentes = New List(Of String)(),
                            .Caries = New List(Of Carie)(),
                            .DentsFissurees = New List(Of String)(),
                            .DentsDevitalisees = New List(Of String)(),
                            .Abces = New List(Of Abces)(),
                            .Implants = New List(Of String)(),
                            .Couronnes = New List(Of String)(),
                            .Bridges = New List(Of String)(),
                            .Urgences = New List(Of String)(),
                            .Observations = texte
                        }
                    End If
                    Dim jsonStr As String = texte.Substring(debut, fin - debut + 1)
                    ' Keys map through the JsonProperty attributes, and absent keys leave
                    ' properties as Nothing. A malformed span throws here and lands in the generic
                    ' catch.
                    Dim rapport As CompteRenduDentaire = JsonConvert.DeserializeObject(Of CompteRenduDentaire)(jsonStr)
                    ' Valeurs par défaut pour éviter les null
                    If rapport.DentsAbsentes Is Nothing Then rapport.DentsAbsentes = New List(Of String)()
                    If rapport.Caries Is Nothing Then rapport.Caries = New List(Of Carie)()
                    If rapport.DentsFissurees Is Nothing Then rapport.DentsFissurees = New List(Of String)()
                    If rapport.DentsDevitalisees Is Nothing Then rapport.DentsDevitalisees = New List(Of String)()
                    If rapport.Abces Is Nothing Then rapport.Abces = New List(Of Abces)()
                    If rapport.Implants Is Nothing Then rapport.Implants = New List(Of String)()
                    If rapport.Couronnes Is Nothing Then rapport.Couronnes = New List(Of String)()
                    If rapport.Bridges Is Nothing Then rapport.Bridges = New List(Of String)()
                    If rapport.Urgences Is Nothing Then rapport.Urgences = New List(Of String)()
                    If rapport.Observations Is Nothing Then rapport.Observations = ""
                    Return rapport
                Else
                    ' This throw is inside the Try, so the generic catch wraps it again while
                    ' keeping the same message.
                    Throw New Exception("Erreur serveur : " & result("error").ToString())
                End If
            End Using
        Catch ex As System.IO.FileNotFoundException
            ' Only a missing file gets this path message; other IO errors, such as a missing
            ' directory, fall to the next catch.
            Throw New Exception("Image introuvable : " & RadioToAI)
        Catch ex As Exception
            ' The message is kept and the original exception is preserved as InnerException.
            Throw New Exception(ex.Message, ex)
        End Try
    End Function

End Class

''' <summary>
''' Property names match the snake_case keys expected in the service's JSON object.
''' </summary>
Public Class CompteRenduDentaire
    <JsonProperty("dents_absentes")>
    Public Property DentsAbsentes As List(Of String)
    <JsonProperty("caries")>
    Public Property Caries As List(Of Carie)
    <JsonProperty("dents_fissurees")>
    Public Property DentsFissurees As List(Of String)
    <JsonProperty("dents_devitalisees")>
    Public Property DentsDevitalisees As List(Of String)
    <JsonProperty("abces")>
    Public Property Abces As List(Of Abces)
    <JsonProperty("implants")>
    Public Property Implants As List(Of String)
    <JsonProperty("couronnes")>
    Public Property Couronnes As List(Of String)
    <JsonProperty("bridges")>
    Public Property Bridges As List(Of String)
    <JsonProperty("observations")>
    Public Property Observations As String
    <JsonProperty("urgences")>
    Public Property Urgences As List(Of String)
End Class

Public Class Carie
    <JsonProperty("dent")>
    Public Property Dent As String
    <JsonProperty("severite")>
    Public Property Severite As String
End Class

Public Class Abces
    <JsonProperty("dent")>
    Public Property Dent As String
    <JsonProperty("description")>
    Public Property Description As String
End Class
