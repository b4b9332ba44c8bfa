' Handles edits to the cash grid by logging the edited row, storing the new amount in its Soins
' record, then sending cash data and reloading the grid. Any error in that path is shown in a
' message box, and the form is re-enabled afterwards.
Imports System.Data.SqlClient

Partial Public Class FrmCaisse
    Inherits Form

    Private Async Sub FlexCaisse_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FlexCaisse.AfterEdit
        Dim SoinCode As String
        Try
            With FlexCaisse
                SoinCode = .TextMatrix(.Row, 0)
                ' Val gives 0 for an empty or non-numeric code, so blank and header rows leave
                ' before any SQL runs.
                If Val(SoinCode) = 0 Then Exit Sub
                If .Row < 1 Then Exit Sub
                If .Col <> 6 Then Exit Sub
                Dim temp As Object
                With FlexCaisse
                    For i As Integer = 0 To .Cols - 1
                        temp &= " | " & .TextMatrix(.Row, i)
                    Next
                    SaveSaved("Soin", temp)
                End With
                ' SQL Server evaluates the CASE on the old vers value, so an old vers of 50 gives
                ' Modif "agent 50", while an old vers of 0 clears Modif.
                PublicVar.SSQL = "UPDATE Soins SET vers = @vers, agent = @agent,
                Modif = CASE 
                WHEN vers <> 0 
                THEN @agent + ' ' + CAST(vers AS VARCHAR) 
                ELSE ''
                END
                WHERE num = @num"

                Using SQLCnxMAJSoin As New SqlConnection(PublicVar.DataSRC)
                    Using SQLCmdMAJSoin As New SqlCommand(PublicVar.SSQL, SQLCnxMAJSoin)
                        ' Val turns non-numeric cell text into 0.
                        SQLCmdMAJSoin.Parameters.AddWithValue("@vers", Val(.Text))
                        SQLCmdMAJSoin.Parameters.AddWithValue("@agent", If(CStr(PublicVar.UserName), ""))
                        SQLCmdMAJSoin.Parameters.AddWithValue("@num", SoinCode)
                        SQLCnxMAJSoin.Open()
                        SQLCmdMAJSoin.ExecuteNonQuery()
                    End Using
                End Using
                If OpsTK.Checked Then
                    BonVersCmd()
                End If
                Dim Ok = Await WebSend.SendCash()
                Call LoadCaisse()
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Me.Enabled = True
    End Sub

    Private Async Sub CMDCfg_Click(sender As Object, e As EventArgs) Handles CMDCfg.Click
        MenuCFG.Show(MousePosition.X, MousePosition.Y)
        ' The menu appears first, then the public settings reload.
        Await PublicVar.LoadPublicVarAsync()
    End Sub


    Private Async Sub SendData()
        Try
            ' Failures of the send are ignored here.
            Dim Ok = Await WebSend.SendCash
        Catch ex As Exception

        End Try
    End Sub
End Class
