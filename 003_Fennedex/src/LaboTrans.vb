Imports System.Threading.Tasks
Imports System.Net.Http
Imports Newtonsoft.Json

Module LaboTrans
    ''' <summary>
    ''' The anonymous object's property names become the JSON keys. [type] is bracketed only because
    ''' Type is a VB keyword, and the key sent is "type".
    ''' </summary>
    Public Async Function EnvoyerPRT(NumPrt) As Task
        Dim url As String = "https://api.example/labo/api/API_sendG5.php"

        ' Préparer les données à envoyer en tant que chaîne JSON
        Dim jsonData As String = JsonConvert.SerializeObject(New With {
            .id_prt_g5 = NumPrt,
            .id_clinic = 1,
            .id_labo = 123,
            .patient = "Nom Patient",
            .prt = "Couronne",
            .[type] = 1,
            .dent = "16",
            .obs_med = "Teinte A2",
            .obs_prt = "Urgent"
        })

        Using httpClient As New HttpClient()
            ' Créer un StringContent à partir de la chaîne JSON avec un type de contenu application/json
            Dim content As New StringContent(jsonData, System.Text.Encoding.UTF8, "application/json")

            ' Envoyer la requête POST et obtenir la réponse
            Dim response = Await httpClient.PostAsync(url, content)

            ' Récupérer et afficher la réponse de l'API
            Dim resultString As String = Await response.Content.ReadAsStringAsync()
            ' The body is shown whatever the status code, since the code checks neither
            ' IsSuccessStatusCode nor EnsureSuccessStatusCode.
            MessageBox.Show(resultString)
        End Using
    End Function
End Module
