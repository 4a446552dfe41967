Imports CustomClass.CustomModule
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' FL_BACKUP's jobs against the MariaDB server that BACKUP_TEST_SERVER names (by default the test user
''' on this machine). They share CustomModule's UID and ConString, so they stay in one class.
''' </summary>
Public Class BackupTests

    ''' <summary>
    ''' If with two operands gives the environment variable when it is set, and otherwise this local
    ''' connection string. That string has four ;-separated parts, which the tests below rely on
    ''' when they read the database name at index 4.
    ''' </summary>
    Private ReadOnly Server As String = If(Environment.GetEnvironmentVariable("BACKUP_TEST_SERVER"), "server=localhost;port=3306;user id=backup;password=backup")

    ''' <summary>Runs Sql with Values as @0, @1, ... and gives the rows of its first result.</summary>
    Private Function Query(ByVal Sql As String, ByVal ParamArray Values As Object()) As List(Of Object())
        Dim Rows As New List(Of Object())
        Using Con As New MySqlConnection(Server), Cmd As New MySqlCommand(Sql, Con)
            For i = 0 To Values.Length - 1
                Cmd.Parameters.AddWithValue("@" & i, Values(i))
            Next
            Con.Open()
            Using R = Cmd.ExecuteReader()
                While R.Read()
                    Dim Row(R.FieldCount - 1) As Object
                    R.GetValues(Row)
                    Rows.Add(Row)
                End While
            End Using
        End Using
        Return Rows
    End Function

    ''' <summary>
    ''' Reads FL_BACKUP's private instance fields by name. GetField gives Nothing for a name that
    ''' does not exist, so the SetValue or GetValue call that follows fails.
    ''' </summary>
    Private Shared Function Field(ByVal Name As String) As Reflection.FieldInfo
        Return GetType(FL_BACKUP).GetField(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
    End Function
    ''' <summary>
    ''' Does what OK_Click does once its file dialog gives FileName, then runs MyDoWork on this thread
    ''' and one tick of MyTimer.
    ''' </summary>
    Private Function Run(ByVal FileName As String, ByVal Restore As Boolean) As FL_BACKUP
        Dim F As New FL_BACKUP
        Field("FileName").SetValue(F, FileName)
        Field("IsRestored").SetValue(F, Restore)
        Dim Mb As MySqlBackup = Field("Mb").GetValue(F)
        ' The connection stays open only until the single MyTimer tick is over, so MyDoWork has to
        ' finish the whole job synchronously inside this block.
        Using Con As New MySqlConnection(ConString)
            Con.Open()
            ' Without this, the stub leaves every row total at 0, and the row counts that
            ' BackupWritesAFileThatGivesBackTheRows checks would not match.
            Mb.ExportInfo.GetTotalRowsBeforeExport = True
            Mb.Command = New MySqlCommand("", Con)
            F.MyDoWork(Nothing, Nothing)
            F.MyTimer(Nothing, Nothing)
        End Using
        Return F
    End Function

    <Fact>
    Sub RestoreTabIsOnlyForAdmin()
        For Each User In {"guest", "admin"}
            ' UID is module state that the form reads, so it is set before each new form. Show
            ' raises Load, which decides whether TP2 stays in TC.
            UID = User
            Using F As New FL_BACKUP
                F.Show()
                Assert.Equal(User = "admin", F.TC.TabPages.Contains(F.TP2))
            End Using
        Next
    End Sub

    <Fact>
    Sub BackupWritesAFileThatGivesBackTheRows()
        ' Each of these values checks that its text form converts back exactly. 1/3 checks the "R"
        ' round-trip format. A millisecond part of 123 plus 4560 ticks (456 µs) gives the fraction
        ' .123456. New TimeSpan(-1, -2, -3, -4, -500) is written as '-26:03:04.500000'. Row 2 has
        ' an empty byte array and NULLs. The id value @0 is used again in notes.
        Query("DROP DATABASE IF EXISTS backup_test; CREATE DATABASE backup_test; DROP DATABASE IF EXISTS backup_copy; CREATE DATABASE backup_copy;" &
              "CREATE TABLE backup_test.kinds (id INT PRIMARY KEY, txt VARCHAR(50), num DECIMAL(12,4), dbl DOUBLE, dt DATETIME(6), tm TIME(6), bin VARBINARY(10), nul INT);" &
              "CREATE TABLE backup_test.notes (id INT PRIMARY KEY, body TEXT, day DATE);" &
              "INSERT INTO backup_test.kinds VALUES (@0, @1, @2, @3, @4, @5, @6, NULL), (@7, NULL, NULL, NULL, NULL, NULL, @8, NULL);" &
              "INSERT INTO backup_test.notes VALUES (@0, @9, @10)",
              1, "It's a \ ""test"" ünïcødé 漢字", 12345678.1234D, 1 / 3, New DateTime(2026, 12, 15, 13, 5, 7, 123).AddTicks(4560),
              New TimeSpan(-1, -2, -3, -4, -500), New Byte() {0, 39, 92, 34, 255}, 2, New Byte() {}, "line" & vbCrLf & "two;", New Date(2001, 2, 3))
        ConString = Server & ";database=backup_test"
        ' GetTempFileName creates an empty file; the export opens it with append set to False and
        ' replaces its contents.
        Dim FileName = IO.Path.GetTempFileName()
        Dim F = Run(FileName, False)

        Using Con As New MySqlConnection(Server & ";database=backup_copy")
            Con.Open()
            ' The dump uses table names without a database, so running it on a connection to
            ' backup_copy creates the copies there and leaves backup_test unchanged.
            Call New MySqlScript(Con, IO.File.ReadAllText(FileName)).Execute()
        End Using
        For Each Table In {"kinds", "notes"}
            Assert.Equal(Query("SELECT * FROM backup_test." & Table & " ORDER BY id"), Query("SELECT * FROM backup_copy." & Table & " ORDER BY id"))
        Next
        Assert.Equal("Total Tables : 2", F.L_1.Text)
        ' kinds has 2 rows and notes has 1, which gives 3 rows in all.
        Assert.Equal("Total Rows   : 3", F.L_2.Text)
        Assert.Equal("Current Row Index in All Table : 3 of 3", F.L_6.Text)
    End Sub

    <Fact>
    Sub AClickWhileAJobRunsStartsNoOther()
        ConString = Server
        ' Bw is replaced by a worker that stays busy until Done is set. A second RunWorkerAsync on
        ' that worker would throw, so this test fails if the click starts another job.
        Using F As New FL_BACKUP, Busy As New ComponentModel.BackgroundWorker, Done As New Threading.ManualResetEvent(False), T As New Windows.Forms.Timer With {.Interval = 100}
            AddHandler Busy.DoWork, Sub() Done.WaitOne()
            Field("Bw").SetValue(F, Busy)
            Busy.RunWorkerAsync()
            ' Accepts the file dialog, if the click opens one.
            AddHandler T.Tick, Sub() Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).Last().AcceptButton?.PerformClick()
            T.Start()
            F.Show()
            F.B_OK.PerformClick()
            Done.Set()
        End Using
    End Sub

    <Fact>
    Sub UpdateTableChangesOnlyTheNamedRow()
        Query("DROP DATABASE IF EXISTS backup_test; CREATE DATABASE backup_test; CREATE TABLE backup_test.t (k VARCHAR(9), n INT, v VARCHAR(9), w INT);" &
              "INSERT INTO backup_test.t VALUES (@0, @1, @2, @1), (@0, @3, @2, @1), (@4, @3, @2, @1)", "a", 1, "old", 2, "b")
        ConString = Server & ";database=backup_test"
        ' Where reads as k = 'a' AND n = 2, so only row (a, 2) matches. The apostrophe in "it's"
        ' is passed as a parameter value, not as part of the SQL text.
        UpdateTable("t", New Object() {"k", "=", "a", "n", "=", 2}, New Object() {"v", "it's", "w", 5})
        Assert.Equal(New List(Of Object()) From {New Object() {"a", 1, "old", 1}, New Object() {"a", 2, "it's", 5}, New Object() {"b", 2, "old", 1}},
                     Query("SELECT * FROM backup_test.t ORDER BY k, n"))
    End Sub

    ''' <summary>
    ''' Restores a file of Sql over ConString's database backup_test, which jallaza.ame_sys_com names.
    ''' It waits a second first, as restores are named to the second and a user's come seconds apart.
    ''' </summary>
    Private Function Restore(ByVal Sql As String) As FL_BACKUP
        ' Database names made from the time drop the fraction of a second, so two restores within
        ' the same second would get the same name.
        Threading.Thread.Sleep(1000)
        ' The master row for backup_test is recreated with only var_id set. The later check on
        ' dat_modify therefore shows that the restore itself writes the new row.
        Query("DROP DATABASE IF EXISTS backup_test; CREATE DATABASE backup_test;" &
              "DELETE FROM jallaza.ame_sys_com WHERE var_id = @0; INSERT INTO jallaza.ame_sys_com (var_id) VALUES (@0)", "backup_test")
        ConString = Server & ";database=backup_test"
        Dim FileName = IO.Path.GetTempFileName()
        IO.File.WriteAllText(FileName, Sql)
        Return Run(FileName, True)
    End Function

    <Fact>
    Sub RestoreImportsIntoANewDatabaseThatTheMasterNames()
        Dim Sql = "DROP TABLE IF EXISTS a; CREATE TABLE a (id INT); INSERT INTO a VALUES (1), (2);" & vbLf &
                  "DROP TABLE IF EXISTS b; CREATE TABLE b (s VARCHAR(9)); INSERT INTO b VALUES ('é');" & vbLf
        Dim Before = Now
        Dim F = Restore(Sql)
        ' With the default Server, the fifth part of ConString is "database=<name>", so this gives
        ' the new database name.
        Dim NewDb = ConString.Split(";")(4).Split("=")(1)

        Assert.Equal(Server & ";database=" & NewDb, ConString)
        ' Before.AddSeconds(-1) allows for the name being cut down to whole seconds.
        Assert.InRange(Date.ParseExact(NewDb, "yyyy_MM_dd_HH_mm_ss", Nothing), Before.AddSeconds(-1), Now)
        ' The cross join of a (2 rows) and b (1 row) gives COUNT(*) = 2 as a Long. MAX(s) = 'é'
        ' shows that the non-ASCII text was restored intact.
        Assert.Equal(New List(Of Object()) From {New Object() {2L, "é"}}, Query("SELECT COUNT(*), MAX(s) FROM `" & NewDb & "`.a, `" & NewDb & "`.b"))
        Assert.IsType(Of DateTime)(Query("SELECT dat_modify FROM jallaza.ame_sys_com WHERE var_id = @0", NewDb).Single()(0))
        Assert.Null(CType(Field("Mb").GetValue(F), MySqlBackup).LastError)
        ' 'é' takes two bytes in UTF-8. File.WriteAllText writes UTF-8 without a byte order mark,
        ' so the file length that the stub reports equals this count.
        Assert.EndsWith(" of " & Text.Encoding.UTF8.GetByteCount(Sql), F.TP2_L1.Text)

        ' A second restore in the same minute leaves the first one's database as it was.
        Restore("CREATE TABLE d (id INT);")
        Assert.NotEqual(NewDb, ConString.Split(";")(4).Split("=")(1))
        ' The first restore's database still holds only a and b, without the second restore's
        ' table d.
        Assert.Equal(New List(Of Object()) From {New Object() {"a"}, New Object() {"b"}}, Query("SHOW TABLES FROM `" & NewDb & "`"))
    End Sub

    <Fact>
    Sub RestoreSkipsAFailingStatementAndKeepsItsError()
        Dim F = Restore("DROP TABLE IF EXISTS c; CREATE TABLE c (id INT); INSERT INTO c VALUES (1); INSERT INTO missing VALUES (1); INSERT INTO c VALUES (2);")
        Dim NewDb = ConString.Split(";")(4).Split("=")(1)

        Assert.Equal(New List(Of Object()) From {New Object() {1}, New Object() {2}}, Query("SELECT id FROM `" & NewDb & "`.c ORDER BY id"))
        Assert.Contains("missing", CType(Field("Mb").GetValue(F), MySqlBackup).LastError.Message)
    End Sub
End Class
