Imports System.Data.SqlClient
Imports System.Windows.Forms
' Shared by the tests: the program pointed at the test database (the SQL Server stand-in that build.sh starts on a
' fresh G5 made from g5.sql; its connection string comes in FENNEDEX_SQL), plain queries to read rows back, and the
' message boxes the program shows answered at once.
Public Module TestDb
    Sub Init()
        Fennedex.PublicVar.DataSRC = Environment.GetEnvironmentVariable("FENNEDEX_SQL")
    End Sub

    ' ExecuteScalar of sql with the values as @p0, @p1, ...
    Function Q(sql As String, ParamArray p() As Object) As Object
        Init()
        Using c As New SqlConnection(Fennedex.PublicVar.DataSRC)
            c.Open()
            Using m As New SqlCommand(sql, c)
                For i = 0 To p.Length - 1
                    m.Parameters.AddWithValue("@p" & i, p(i))
                Next
                Return m.ExecuteScalar()
            End Using
        End Using
    End Function

    ' Texts of the message boxes shown since CloseBoxes; each box is closed by a WinForms timer, which ticks inside
    ' the box's own modal loop on the calling thread.
    Public Boxes As New List(Of String)
    <ThreadStatic> Private Closer As Timer
    Sub CloseBoxes()
        Boxes.Clear()
        If Closer IsNot Nothing Then Return
        Closer = New Timer With {.Interval = 50}
        AddHandler Closer.Tick, Sub()
                                    For Each f In Application.OpenForms.Cast(Of Form).ToList()
                                        If f.GetType().Name <> "MessageBoxForm" Then Continue For
                                        Boxes.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                                        f.Close()
                                    Next
                                End Sub
        Closer.Start()
    End Sub

    ' For a test that answers the boxes itself.
    Sub StopBoxes()
        If Closer IsNot Nothing Then Closer.Stop() : Closer = Nothing
    End Sub

    ' A private control or field of the program's own form.
    Function Part(o As Object, name As String) As Object
        Const F = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public
        Dim pi = o.GetType().GetProperty(name, F)
        Return If(pi IsNot Nothing, pi.GetValue(o), o.GetType().GetField(name, F).GetValue(o))
    End Function

    ' Calls a private member of the program's own class, as its event or flow would.
    Function CallPrivate(o As Object, name As String, ParamArray a() As Object) As Object
        Return o.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public).Invoke(o, a)
    End Function
End Module
