Imports CustomClass.CustomModule

Module Program
    ''' <summary>
    ''' Backup.exe "connection string" user-id
    ''' </summary>
    <STAThread>
    Sub Main(ByVal Args As String())
        ConString = Args(0)
        UID = Args(1)
        Call New FL_BACKUP().ShowDialog()
    End Sub
End Module
