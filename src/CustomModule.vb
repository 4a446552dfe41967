Imports MySql.Data.MySqlClient

Namespace Global.CustomClass
    ''' <summary>
    ''' What the program's forms share: the user, the connection string, the message title, the icon
    ''' and one-row updates.
    ''' </summary>
    Public Module CustomModule

        Public UID As String = ""
        Public ConString As String = ""
        Public AppMsg As String = "Backup"

        Sub MyIcon(ByVal F As Form)
            F.Icon = Icon.ExtractAssociatedIcon(Application.ExecutablePath)
        End Sub
        ''' <summary>
        ''' Runs one UPDATE of Table over ConString. Values holds column, value pairs for SET; Where
        ''' holds column, operator, value triples joined with AND.
        ''' </summary>
        Sub UpdateTable(ByVal Table As String, ByVal Where As Object(), ByVal Values As Object())
            Using Con As New MySqlConnection(ConString), Cmd As New MySqlCommand("", Con)
                Dim Sets As New List(Of String)
                Dim Conditions As New List(Of String)
                For i = 0 To Values.Length - 1 Step 2
                    Sets.Add("`" & Values(i) & "` = @v" & i)
                    Cmd.Parameters.AddWithValue("@v" & i, Values(i + 1))
                Next
                For i = 0 To Where.Length - 1 Step 3
                    Conditions.Add("`" & Where(i) & "` " & Where(i + 1) & " @w" & i)
                    Cmd.Parameters.AddWithValue("@w" & i, Where(i + 2))
                Next
                Cmd.CommandText = "UPDATE `" & Table & "` SET " & String.Join(", ", Sets) & " WHERE " & String.Join(" AND ", Conditions)
                Con.Open()
                Cmd.ExecuteNonQuery()
            End Using
        End Sub
    End Module
End Namespace
