' Creates a SQL Server database named G5 on the local server with Windows authentication, with its
' data and log files under C:\Data, and reports the outcome in a message box. SQLC separately
' returns the text of g5.sql from the startup folder, or an empty string after showing the read
' error.
Imports System.IO
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Window
Module DatabaseCreator
    Public Sub CreateFolderAndDatabase()
        Dim connectionString As String = "Server=localhost;Database=master;Integrated Security=True"
        Dim query As String = "
            CREATE DATABASE G5
            ON PRIMARY (
                NAME = G5_data,
                FILENAME = 'C:\Data\G5_data.mdf'
            )
            LOG ON (
                NAME = G5_log,
                FILENAME = 'C:\Data\G5_log.ldf'
            )"

        Try
            ' Connects to master, since G5 does not exist yet; if it already exists the command
            ' throws and the Catch shows the server message.
            Using connection As New SqlClient.SqlConnection(connectionString)
                connection.Open()

                ' Create the database
                Using command As New SqlClient.SqlCommand(query, connection)
                    command.ExecuteNonQuery()
                    MessageBox.Show("Database 'G5' created successfully in C:\Data")
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub
    Public Function SQLC() As String
        Dim sqlText As String = String.Empty
        Dim filePath As String = Path.Combine(Application.StartupPath, "g5.sql")

        Try
            sqlText = File.ReadAllText(filePath)
        Catch ex As Exception
            MessageBox.Show("Error reading SQL file: " & ex.Message)
        End Try

        Return sqlText
    End Function
End Module
