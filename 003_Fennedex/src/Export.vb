Imports OfficeOpenXml ' Nécessite la bibliothèque EPPlus
Imports System.IO

Module Export
    Public Sub ExportToExcel(Flex)
        Dim sfd As New SaveFileDialog()
        sfd.Title = "Exporter vers Excel"
        ' Spécifie le filtre pour ne voir que les fichiers Excel
        sfd.Filter = "Fichier Excel (*.xlsx)|*.xlsx"
        sfd.FileName = "Export_" & DateTime.Now.ToString("yyyyMMdd_HHmmss") & ".xlsx"

        If sfd.ShowDialog() = DialogResult.OK Then
            Try
                Using package As New ExcelPackage()
                    Dim ws = package.Workbook.Worksheets.Add("Caisse")

                    ' Parcours les lignes et colonnes de ton contrôle C1.
                    For row As Integer = 0 To Flex.Rows - 1
                        Dim excelCol As Integer = 1
                        For col As Integer = 0 To Flex.Cols - 1
                            ' On ne prend que les colonnes visibles par l'utilisateur
                            If Not Flex.ColHidden(col) Then
                                ' Excel cells are 1-based while grid indices start at 0. Values
                                ' are written as the displayed text.
                                ws.Cells(row + 1, excelCol).Value = Flex.TextMatrix(row, col)
                                excelCol += 1
                            End If
                        Next
                    Next

                    ' Enregistre le classeur au format .xlsx
                    package.SaveAs(New FileInfo(sfd.FileName))
                    MsgBox("Exportation réussie :" & vbCrLf & sfd.FileName, MsgBoxStyle.Information)
                End Using
            Catch ex As Exception
                MsgBox("Erreur d'exportation : " & ex.Message, MsgBoxStyle.Critical)
            End Try
        Else
            MsgBox("Exportation annulée.", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub ReleaseComObject(obj As Object)
        Try
            Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub
End Module
