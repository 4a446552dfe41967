' Backs up a MySQL database to an .sql file or restores such a file into a newly named database,
' using one MySqlBackup object on a BackgroundWorker. Its progress events only copy counts into
' fields, and a 50 ms timer copies those fields into progress bars and labels. IsRestored decides
' which path the worker, the timer and the completion handler take. OK_Click opens the connection,
' starts the timer and then the worker; MyRunWorkerCompleted closes the connection, reports the
' outcome and stops the timer.
Imports System.ComponentModel
Imports CustomClass.CustomModule
Imports MySql.Data.MySqlClient

Public Class FL_BACKUP

    ''' <summary>
    ''' Restore progress in bytes, written by MyImportProgressChanged and read by MyTimer; CInt
    ''' throws OverflowException for counts above Int32.MaxValue.
    ''' </summary>
    Private CurBytes As Int32 = 0
    Private TotalBytes As Int32 = 0

    ''' <summary>
    ''' Export progress counters, written by MyExportProgressChanged and read by MyTimer.
    ''' </summary>
    Private CurRowInAllTables As Int32 = 0
    Private CurRowInCurTable As Int32 = 0
    Private CurTableIndex As Int32 = 0
    Private TotalRowInAllTables As Int32 = 0
    Private TotalRowInCurTable As Int32 = 0
    Private TotalTable As Integer = 0
    Private CurTableName As String = ""
    Private FileName As String = ""
    ''' <summary>
    ''' Set to True only by the restore branch of OK_Click, and read by MyDoWork, MyTimer and
    ''' MyRunWorkerCompleted.
    ''' </summary>
    Private IsRestored As Boolean
    Private T1 As Timer
    Private Bw As BackgroundWorker
    Private Con As MySqlConnection
    Private Cmd As MySqlCommand
    Private Mb As MySql.Data.MySqlClient.MySqlBackup
    ''' <summary>
    ''' Handlers are attached once here, so every job reuses the same MySqlBackup, timer and worker.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        Mb = New MySql.Data.MySqlClient.MySqlBackup
        AddHandler Mb.ExportProgressChanged, AddressOf MyExportProgressChanged
        AddHandler Mb.ImportProgressChanged, AddressOf MyImportProgressChanged

        T1 = New Timer
        ' 50 ms matches the IntervalForProgressReport that OK_Click sets for both export and
        ' import.
        T1.Interval = 50
        AddHandler T1.Tick, AddressOf MyTimer

        Bw = New BackgroundWorker
        AddHandler Bw.DoWork, AddressOf MyDoWork
        AddHandler Bw.RunWorkerCompleted, AddressOf MyRunWorkerCompleted

    End Sub
    Sub FL_BACKUP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MyIcon(Me)
        Me.Top = 0
        ' Any user other than ADMIN, compared without regard to case, loses TP2, the tab whose
        ' controls show restore progress.
        If UID.ToUpper <> "ADMIN" Then
            TC.TabPages.Remove(TP2)
        End If
    End Sub
    Sub OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles B_OK1.Click, B_OK.Click
        ' A click while a job runs would replace its connection and find the worker busy.
        If Bw.IsBusy Then Exit Sub
        ' B_OK starts a backup; any other sender, here B_OK1, starts a restore.
        If sender Is B_OK Then

            Dim SFD As New SaveFileDialog
            SFD.DefaultExt = "*.sql"
            ' The 12-hour "hh" is paired with "tt", so 2 AM and 2 PM still give different names.
            SFD.FileName = DateTime.Now.ToString("yyyy-MM-dd-hh-mm-ss-tt") & ".sql"
            SFD.Filter = "File SQL(*.sql)|*.sql;"
            SFD.RestoreDirectory = True

            ' Cleared so that the first timer ticks don't show numbers from an earlier backup
            ' before the first progress event arrives.
            CurRowInAllTables = 0
            CurRowInCurTable = 0
            CurTableIndex = 0
            CurTableName = ""

            TotalRowInAllTables = 0
            TotalRowInCurTable = 0
            TotalTable = 0

            ' On Cancel nothing is opened and the worker isn't started.
            If SFD.ShowDialog = DialogResult.OK Then
                FileName = SFD.FileName
                Con = New MySqlConnection(ConString)
                Cmd = New MySqlCommand
                Cmd.Connection = Con
                Con.Open()
                T1.Start()
                Mb.ExportInfo.IntervalForProgressReport = 50
                ' Row totals are counted first, so PRO2 and PRO3 get real maxima during the
                ' export.
                Mb.ExportInfo.GetTotalRowsBeforeExport = True
                Mb.Command = Cmd
                Bw.RunWorkerAsync()
            End If
        Else
            Dim OFD As New OpenFileDialog
            OFD.DefaultExt = "*.sql"
            OFD.FileName = DateTime.Now.ToString("yyyy-MM-dd-hh-mm-ss-tt") & ".sql"
            OFD.Filter = "File SQL(*.sql)|*.sql;"
            OFD.RestoreDirectory = True

            CurBytes = 0
            TotalBytes = 0

            If OFD.ShowDialog = DialogResult.OK Then
                IsRestored = True
                FileName = OFD.FileName
                Con = New MySqlConnection(ConString)
                Cmd = New MySqlCommand
                Cmd.Connection = Con
                Con.Open()
                T1.Start()
                Mb.ImportInfo.IntervalForProgressReport = 50
                Mb.Command = Cmd
                Bw.RunWorkerAsync()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only stores values; MyTimer, on the UI thread, is what touches the controls.
    ''' </summary>
    Sub MyExportProgressChanged(ByVal sender As Object, ByVal e As ExportProgressArgs)
        TotalRowInAllTables = e.TotalRowsInAllTables
        TotalRowInCurTable = e.TotalRowsInCurrentTable
        TotalTable = e.TotalTables
        CurRowInAllTables = e.CurrentRowIndexInAllTables
        CurRowInCurTable = e.CurrentRowIndexInCurrentTable
        CurTableIndex = e.CurrentTableIndex
        CurTableName = e.CurrentTableName
    End Sub
    Sub MyImportProgressChanged(ByVal sender As Object, ByVal e As ImportProgressArgs)
        CurBytes = CInt(e.CurrentBytes)
        TotalBytes = CInt(e.TotalBytes)
    End Sub
    ''' <summary>
    ''' Maximum is set before Value, and Value is only set while it is within range. The restore bar
    ''' uses "&lt;", so with TotalBytes 1000 and CurBytes 1000 the bar is left for
    ''' MyRunWorkerCompleted to fill.
    ''' </summary>
    Sub MyTimer(ByVal sender As Object, ByVal e As EventArgs)
        If IsRestored Then
            TP2_PRO1.Maximum = TotalBytes
            If CurBytes < TP2_PRO1.Maximum Then
                TP2_PRO1.Value = CurBytes
            End If

            TP2_L1.Text = "Processed Bytes : " & TP2_PRO1.Value & " of " & TP2_PRO1.Maximum
        Else
            PRO1.Maximum = TotalTable
            If CurTableIndex <= PRO1.Maximum Then
                PRO1.Value = CurTableIndex
            End If

            PRO2.Maximum = TotalRowInCurTable
            If CurRowInCurTable <= PRO2.Maximum Then
                PRO2.Value = CurRowInCurTable
            End If

            PRO3.Maximum = TotalRowInAllTables
            If CurRowInAllTables <= PRO3.Maximum Then
                PRO3.Value = CurRowInAllTables
            End If

            L_1.Text = "Total Tables : " & TotalTable
            L_2.Text = "Total Rows   : " & TotalRowInAllTables
            L_3.Text = "Current Processing Table Name : " & CurTableName
            L_4.Text = "Current Processing Table Index : " & CurTableIndex & " of " & TotalTable
            L_5.Text = "Current Row Index in Current Table : " & CurRowInCurTable & " of " & TotalRowInCurTable
            L_6.Text = "Current Row Index in All Table : " & CurRowInAllTables & " of " & TotalRowInAllTables
        End If
    End Sub
    Sub MyDoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            If IsRestored Then

                ' Needs the database name in the fifth ";"-separated part. In
                ' "a=1;b=2;c=3;d=4;database=shop", cons(4) is "database=shop", so db is "shop".
                Dim cons As String() = ConString.Split(";")
                Dim db As String = cons(4).Split("=")(1)

                ' Named to the second, so restores in one minute get databases of their own.
                Dim NewDb As String = Now.ToString("yyyy_MM_dd_HH_mm_ss")

                ' The import goes into NewDb, so the database named in ConString is left as it
                ' was.
                Mb.ImportInfo.TargetDatabase = NewDb
                ' Failing statements are skipped and the import goes on; any errors are looked for
                ' later through Mb.LastError.
                Mb.ImportInfo.IgnoreSqlError = True
                Mb.ImportInfo.DatabaseDefaultCharSet = "utf8"

                Mb.ImportFromFile(FileName)

                ' UpdateTable uses ConString, so it is pointed at jallaza for this call and then
                ' at NewDb for later connections. Replace is case-sensitive and changes nothing
                ' unless the text is exactly "database=" plus the name.
                ConString = ConString.Replace("database=" & db, "database=jallaza")
                UpdateTable("ame_sys_com", New Object() {"var_id", "=", db}, New Object() {"var_id", NewDb, "dat_modify", Now})
                ' Later code that uses ConString connects to the restored database.
                ConString = ConString.Replace("database=jallaza", "database=" & NewDb)
            Else
                Mb.ExportToFile(FileName)
            End If

        Catch ex As Exception
            ' The connection is closed here, and the rethrow puts the exception into e.Error for
            ' MyRunWorkerCompleted.
            MyCloseConnection()
            MsgBox(ex.Message, vbCritical + vbOKOnly, AppMsg)
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Runs on the UI thread after MyDoWork ends, whether it ended normally or by an exception.
    ''' </summary>
    Sub MyRunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        MyCloseConnection()
        ' MyDoWork shows and rethrows its exceptions, so a failure is in e.Error or Mb.LastError.
        If IsNothing(Mb.LastError) AndAlso IsNothing(e.Error) Then
            If IsRestored Then
                TP2_PRO1.Value = TP2_PRO1.Maximum
                Refresh()
                MsgBox("Restore Data Completed.", vbInformation + vbOKOnly, AppMsg)
            Else
                PRO1.Value = PRO1.Maximum
                Refresh()
                MsgBox("Backup Data Completed.", vbInformation + vbOKOnly, AppMsg)
            End If
        Else
            ' If() picks Mb.LastError when it is set and e.Error otherwise.
            MsgBox(If(IsRestored, "Restore", "Backup") & " with error(s)." & vbNewLine + vbNewLine & If(Mb.LastError, e.Error).ToString, vbCritical + vbOKOnly, AppMsg)
        End If
        ' When the form was opened with ShowDialog, setting DialogResult closes it.
        DialogResult = Windows.Forms.DialogResult.OK
        T1.Stop()
    End Sub
    ''' <summary>
    ''' Either field is Nothing until the first job, so each one is checked separately.
    ''' </summary>
    Sub MyCloseConnection()
        If Not IsNothing(Con) Then
            Con.Close()
            Con.Dispose()
        End If
        If Not IsNothing(Cmd) Then
            Cmd.Dispose()
        End If
    End Sub
End Class
