' Stand-in for the outside library MySqlBackup.NET, which no package registry here serves. It holds
' only what FL_BACKUP uses and does the work on the open MySql.Data command that it is given.
Namespace Global.MySql.Data.MySqlClient

    Public Class MySqlBackup

        Public Command As MySqlCommand
        Public ReadOnly ExportInfo As New ExportOptions
        Public ReadOnly ImportInfo As New ImportOptions
        ''' <summary>Nothing after a run that met no error, else the last error met.</summary>
        Public LastError As Exception

        Public Event ExportProgressChanged(ByVal sender As Object, ByVal e As ExportProgressArgs)
        Public Event ImportProgressChanged(ByVal sender As Object, ByVal e As ImportProgressArgs)

        ''' <summary>
        ''' Writes each table of the command's database, its definition and then its rows, as SQL.
        ''' </summary>
        Sub ExportToFile(ByVal FileName As String)
            LastError = Nothing
            Try
                Dim P As New ExportProgressArgs
                Dim Tables As New List(Of String)
                Dim Rows As New List(Of Long)
                Command.CommandText = "SHOW FULL TABLES"
                Using R = Command.ExecuteReader()
                    While R.Read()
                        ' Only base tables are exported in this stub, unlike MySqlBackup.NET,
                        ' which by default also writes views, stored routines, triggers and
                        ' events.
                        If R.GetString(1) = "BASE TABLE" Then Tables.Add(R.GetString(0))
                    End While
                End Using
                For Each T In Tables
                    Command.CommandText = "SELECT COUNT(*) FROM " & Quote(T)
                    Rows.Add(If(ExportInfo.GetTotalRowsBeforeExport, CLng(Command.ExecuteScalar()), 0))
                Next
                P.TotalTables = Tables.Count
                P.TotalRowsInAllTables = Rows.Sum()
                Dim Watch = Stopwatch.StartNew()
                Using W As New IO.StreamWriter(FileName, False, New Text.UTF8Encoding(False))
                    W.WriteLine("SET FOREIGN_KEY_CHECKS=0;")
                    For i = 0 To Tables.Count - 1
                        P.CurrentTableIndex = i + 1
                        P.CurrentTableName = Tables(i)
                        P.TotalRowsInCurrentTable = Rows(i)
                        P.CurrentRowIndexInCurrentTable = 0
                        Command.CommandText = "SHOW CREATE TABLE " & Quote(Tables(i))
                        Using R = Command.ExecuteReader()
                            R.Read()
                            W.WriteLine("DROP TABLE IF EXISTS " & Quote(Tables(i)) & ";")
                            W.WriteLine(R.GetString(1) & ";")
                        End Using
                        Command.CommandText = "SELECT * FROM " & Quote(Tables(i))
                        Using R = Command.ExecuteReader()
                            While R.Read()
                                Dim Values(R.FieldCount - 1) As String
                                For c = 0 To R.FieldCount - 1
                                    Values(c) = ToSql(R.GetValue(c))
                                Next
                                ' Each row gets its own INSERT statement in this stub, unlike
                                ' MySqlBackup.NET, which packs many rows into one INSERT up to a
                                ' maximum statement length.
                                W.WriteLine("INSERT INTO " & Quote(Tables(i)) & " VALUES (" & String.Join(",", Values) & ");")
                                P.CurrentRowIndexInCurrentTable += 1
                                P.CurrentRowIndexInAllTables += 1
                                If Watch.ElapsedMilliseconds >= ExportInfo.IntervalForProgressReport Then
                                    RaiseEvent ExportProgressChanged(Me, P)
                                    Watch.Restart()
                                End If
                            End While
                        End Using
                    Next
                End Using
                RaiseEvent ExportProgressChanged(Me, P)
            Catch ex As Exception
                LastError = ex
                Throw
            End Try
        End Sub
        ''' <summary>
        ''' Runs the file's statements, in TargetDatabase where it is set (created if it does not exist).
        ''' </summary>
        Sub ImportFromFile(ByVal FileName As String)
            LastError = Nothing
            Try
                If ImportInfo.TargetDatabase <> "" Then
                    Command.CommandText = "CREATE DATABASE IF NOT EXISTS " & Quote(ImportInfo.TargetDatabase) &
                        If(ImportInfo.DatabaseDefaultCharSet <> "", " DEFAULT CHARACTER SET " & ImportInfo.DatabaseDefaultCharSet, "")
                    Command.ExecuteNonQuery()
                    Command.Connection.ChangeDatabase(ImportInfo.TargetDatabase)
                End If
                Dim Sql = IO.File.ReadAllText(FileName)
                Dim P As New ImportProgressArgs With {.TotalBytes = New IO.FileInfo(FileName).Length}
                Dim Watch = Stopwatch.StartNew()
                Dim Script As New MySqlScript(Command.Connection, Sql)
                AddHandler Script.StatementExecuted,
                    Sub(s, e)
                        If Watch.ElapsedMilliseconds >= ImportInfo.IntervalForProgressReport Then
                            P.CurrentBytes = Text.Encoding.UTF8.GetByteCount(Sql.Substring(0, Math.Min(Sql.Length, e.Position + e.StatementText.Length)))
                            RaiseEvent ImportProgressChanged(Me, P)
                            Watch.Restart()
                        End If
                    End Sub
                AddHandler Script.Error,
                    Sub(s, e)
                        LastError = e.Exception
                        e.Ignore = ImportInfo.IgnoreSqlError
                    End Sub
                Script.Execute()
                P.CurrentBytes = P.TotalBytes
                RaiseEvent ImportProgressChanged(Me, P)
            Catch ex As Exception
                LastError = ex
                Throw
            End Try
        End Sub

        Private Shared Function Quote(ByVal Name As String) As String
            Return "`" & Name.Replace("`", "``") & "`"
        End Function
        ''' <summary>A value as an SQL literal that gives back the same value.</summary>
        Private Shared Function ToSql(ByVal V As Object) As String
            Dim Invariant = Globalization.CultureInfo.InvariantCulture
            Select Case Type.GetTypeCode(V.GetType())
                Case TypeCode.DBNull
                    Return "NULL"
                Case TypeCode.Boolean
                    Return If(V, "1", "0")
                Case TypeCode.Single, TypeCode.Double
                    Return CDbl(V).ToString("R", Invariant)
                Case TypeCode.SByte To TypeCode.Decimal
                    Return Convert.ToString(V, Invariant)
                Case TypeCode.DateTime
                    Return "'" & CDate(V).ToString("yyyy-MM-dd HH:mm:ss.ffffff", Invariant) & "'"
            End Select
            If TypeOf V Is Byte() Then Return "X'" & BitConverter.ToString(V).Replace("-", "") & "'"
            If TypeOf V Is TimeSpan Then
                Dim T As TimeSpan = V
                Return "'" & If(T < TimeSpan.Zero, "-", "") & Math.Floor(T.Duration.TotalHours) & T.Duration.ToString("\:mm\:ss\.ffffff") & "'"
            End If
            Return "'" & Convert.ToString(V, Invariant).Replace("\", "\\").Replace("'", "\'") & "'"
        End Function
    End Class

    Public Class ExportOptions
        Public IntervalForProgressReport As Integer = 100
        ''' <summary>Counts the rows before the export; else the row totals stay 0.</summary>
        Public GetTotalRowsBeforeExport As Boolean
    End Class

    Public Class ImportOptions
        Public IntervalForProgressReport As Integer = 100
        Public TargetDatabase As String
        Public DatabaseDefaultCharSet As String
        ''' <summary>Skips a failing statement and runs the rest.</summary>
        Public IgnoreSqlError As Boolean
    End Class

    Public Class ExportProgressArgs
        Inherits EventArgs
        Public TotalTables, CurrentTableIndex As Integer
        Public CurrentTableName As String
        Public TotalRowsInAllTables, TotalRowsInCurrentTable, CurrentRowIndexInAllTables, CurrentRowIndexInCurrentTable As Long
    End Class

    Public Class ImportProgressArgs
        Inherits EventArgs
        Public CurrentBytes, TotalBytes As Long
    End Class
End Namespace
