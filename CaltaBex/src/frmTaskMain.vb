Option Strict Off
Option Explicit On
''' <summary>
''' The application's main form (My.Application starts it). It stays hidden: it creates the
''' globals the program works with, brings up frmMain, keeps the tray icon and watches the drives
''' for the digital notepad, which appears as a removable drive of at most My.Settings.MaxDriveValue MB.
''' </summary>
Public Class frmTaskMain

    Private mfrmMain As frmMain
    ' Roots of the notepad drives seen at the last look.
    Private mobjDrives As New List(Of String)

    Private Sub frmTaskMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        gobjLogging = New Logging.clsLogClass
        gobjInfo = New clsInfo
        gobjRMData = New clsZalviNixDB
        ' Creates the database file on the first start.
        If gobjRMData.OpenDB(gobjInfo.InfoStd.DBPath, gobjInfo.InfoStd.DBFile) < 0 Then
            gobjLogging.ErrLog(-1, "DB", "frmTaskMain.Load OpenDB " & gobjInfo.InfoStd.DBPath & "\" & gobjInfo.InfoStd.DBFile, Nothing)
        ElseIf Not gobjInfo.DbFileOK Then
            ' A new database: the memo templates, which recognition falls back to, are registered.
            sbInportMemoPack()
        End If
        gobjCallaVia = New TelroLin.CallaViaLib

        ' A notepad attached before the start is not loaded; only a drive that arrives later is.
        mobjDrives = fnGetNotePadDrives()
        Timer1.Enabled = True
        sbShowMain()
    End Sub

    Private Sub frmTaskMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Imports the memo template pack installed beside the program (LORRALOR_Axis\MemoTemplate.PAK) as
    ''' fnAddPack does, without its dialog: after the title line, each row is "ID,…,\table file,\field file".
    ''' </summary>
    Private Sub sbInportMemoPack()
        Dim strPath As String = My.Application.Info.DirectoryPath & "\LORRALOR_Axis"
        Dim strRow() As String
        If Not IO.File.Exists(strPath & "\MemoTemplate.PAK") Then Exit Sub
        For Each strLine As String In IO.File.ReadAllLines(strPath & "\MemoTemplate.PAK").Skip(1)
            strRow = Split(strLine, ",")
            If strRow.Length >= 4 AndAlso IO.File.Exists(strPath & strRow(2)) AndAlso IO.File.Exists(strPath & strRow(3)) Then
                gobjRMData.InportTableFile(strPath & strRow(2), strPath & strRow(3), gobjInfo.InfoStd.DBPath, gobjRMData, gobjInfo.AppDefaultPath & "\LORRALOR_Form")
                gobjRMData.SysLogs.AddLog(DalvaTec.modVeldeBexEnum.enmSysLogType.enmInportData, 0, "", "メモテンプレートデータベース生成")
            End If
        Next
    End Sub

    ''' <summary>Shows frmMain, creating it again when it was closed.</summary>
    Public Sub sbShowMain()
        If mfrmMain Is Nothing OrElse mfrmMain.IsDisposed Then
            mfrmMain = New frmMain
        End If
        mfrmMain.Show()
        mfrmMain.WindowState = FormWindowState.Normal
        mfrmMain.Activate()
    End Sub

    ''' <summary>
    ''' frmMain was closed or minimized (it hides itself); the tray icon brings it back. A closed
    ''' frmMain is still visible here, a minimized one has hidden itself first.
    ''' </summary>
    Public Sub sbFormDeath()
        If Not mfrmMain Is Nothing AndAlso mfrmMain.Visible Then
            mfrmMain = Nothing
        End If
    End Sub

    ''' <summary>Clean-up before frmMain ends the process with Environment.Exit.</summary>
    Public Sub sbEndExit()
        On Error Resume Next
        Timer1.Enabled = False
        NotifyIcon1.Visible = False
        gobjRMData.CloseDB()
        My.Settings.Save()
        ' The windows are disposed while the display is still open: under Mono, Environment.Exit
        ' finalizes their controls afterwards, and that fails without the display.
        For Each objForm As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            objForm.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' The roots of the ready removable drives no larger than MaxDriveValue MB. Mono on Linux
    ''' reports every disk file system as Fixed; there the notepad's FAT file system (Mono names it
    ''' "msdos") marks the removable drive.
    ''' </summary>
    Private Function fnGetNotePadDrives() As List(Of String)
        Dim objRoots As New List(Of String)
        Dim lngMax As Long = CLng(My.Settings.MaxDriveValue) * 1024 * 1024

        For Each objDrive As IO.DriveInfo In IO.DriveInfo.GetDrives()
            Try
                If (objDrive.DriveType = IO.DriveType.Removable OrElse objDrive.DriveFormat = "msdos") AndAlso objDrive.IsReady AndAlso objDrive.TotalSize <= lngMax Then
                    objRoots.Add(objDrive.RootDirectory.FullName)
                End If
            Catch ex As Exception
                ' A drive that goes away while it is looked at counts as absent.
            End Try
        Next
        Return objRoots
    End Function

    ''' <summary>
    ''' Compares the notepad drives with the last look: a new one is loaded by frmMain, a gone one
    ''' clears frmMain's list. While the data manager is open, an arrival waits for the next look.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim objNow As List(Of String)

        Timer1.Enabled = False
        Try
            objNow = fnGetNotePadDrives()
            For Each strRoot As String In mobjDrives
                If Not objNow.Contains(strRoot) AndAlso Not mfrmMain Is Nothing AndAlso Not mfrmMain.IsDisposed Then
                    mfrmMain.sbUSBDeviceFree()
                End If
            Next
            For Each strRoot As String In objNow.ToArray()
                If Not mobjDrives.Contains(strRoot) Then
                    If Not mfrmMain Is Nothing AndAlso Not mfrmMain.IsDisposed AndAlso mfrmMain.ShowManagerNow Then
                        objNow.Remove(strRoot)
                    Else
                        If mfrmMain Is Nothing OrElse mfrmMain.IsDisposed Then sbShowMain()
                        mfrmMain.UsbFilePath = strRoot
                        mfrmMain.sbLoadDntFileFromUSB(strRoot)
                    End If
                End If
            Next
            mobjDrives = objNow
        Catch ex As Exception
            gobjLogging.ErrLog(-1, "ERR", "frmTaskMain.Timer1_Tick[" & ex.Message & "]", Nothing)
        End Try
        Timer1.Enabled = True
    End Sub

    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        sbShowMain()
    End Sub

    Private Sub mnuShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShow.Click
        sbShowMain()
    End Sub

    Private Sub mnuExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        sbEndExit()
        Me.Close()
    End Sub

End Class
