''' <summary>
''' A startup splash screen that doubles as an about dialog: it shows version, build and licence or
''' trial status, and lets the user register a CD key or install an add-on pack. Callers set
''' ViewMode before the form loads, because Load reads it once to choose between a message-only
''' splash (mode 0) and the interactive dialog. During startup, callers push status text through
''' ProgressMsg or ViewMsg and progress through ProgressCnt.
''' </summary>
Public Class frmSplashScreen

    Private mlngProgressCnt As Long
    Private mlngMode As Long
    Private mstrMsg As String

    '[out] 初期プログレスバー画面 
    Public WriteOnly Property ProgressMsg() As String
        Set(ByVal value As String)
            lblMsg.Text = value
        End Set
    End Property
    Public WriteOnly Property ViewMsg() As String
        Set(ByVal value As String)
            mstrMsg = value
            lblMsg.Text = mstrMsg
        End Set
    End Property

    Public WriteOnly Property ViewMode() As Long
        Set(ByVal value As Long)
            mlngMode = value
        End Set
    End Property

    ''' <summary>
    ''' Values at or above the bar's Maximum are stored but leave the bar unchanged. Errors from
    ''' setting Value, such as a value below Minimum, are swallowed by On Error Resume Next.
    ''' </summary>
    Public WriteOnly Property ProgressCnt() As Long
        Set(ByVal value As Long)
            On Error Resume Next
            mlngProgressCnt = value
            If (mlngProgressCnt < Me.ProgressBar1.Maximum) Then
                Me.ProgressBar1.Value = mlngProgressCnt
                Me.Refresh()
            End If
        End Set
    End Property
    
    Private Sub frmSplashScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim filename As String
        Dim filedate As Date
        Dim udtInfo As New clsInfo
        On Error Resume Next

        ' Creates the shared logger only if nothing earlier in startup has done so.
        If gobjLogging Is Nothing Then
            gobjLogging = New Logging.clsLogClass()
        End If
        ' The exe's last write time serves as the build date in the version text. For example,
        ' version 2.1 with build 5 and revision 3 shows "Ver. 2.1 ...yyMMdd" and then "Build.5.3".
        filename = My.Application.Info.DirectoryPath + "\" + My.Application.Info.AssemblyName + ".exe"
        filedate = System.IO.File.GetLastWriteTime(filename)

        Me.ApplicationTitle.Text = Me.ApplicationTitle.Text + "Tegakitous.FormDB"
        Me.Version.Text = "Ver. " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & " ..." & Format(filedate, "yyMMdd") & vbCrLf & _
                          "Build." & My.Application.Info.Version.Build & "." & My.Application.Info.Version.Revision
        Me.Copyright.Text = "Copyright (C)  2009  Contoso Works Inc. " & vbCrLf & _
                            "Development by Fabrikam Systems Inc."

        ' Licence details come from a freshly created clsInfo rather than the shared gobjInfo. In
        ' memo mode the add-pack button is disabled.
        If Not udtInfo Is Nothing Then
            Select Case udtInfo.InfoStd.ProgramMode
                Case enmProgramMode.enmMemo
                    Me.ApplicationTitle.Text = "Tegakitous.MemoDB"
                    Me.cmdAddPack.Enabled = False
                Case enmProgramMode.enmFormDB
                    Me.ApplicationTitle.Text = "Tegakitous.FormDB"
                Case enmProgramMode.enmClientServer
                    Me.ApplicationTitle.Text = "Tegakitous.C/S"
            End Select

            ' A negative DemoMode means a trial, which lasts 90 days from InstallDate. Installed
            ' 30 days ago, the label shows 60 days left; installed 95 days ago, 90 - 95 = -5 and
            ' the label shows the expired message.
            Select Case udtInfo.InfoStd.DemoMode
                Case Is < 0
                    If 90 - DateDiff(DateInterval.Day, udtInfo.InfoStd.InstallDate, Now) < 0 Then
                        Me.lblCDKey.Text = "試用期間が過ぎています。"
                    Else
                        Me.lblCDKey.Text = "試用期間残り" & 90 - DateDiff(DateInterval.Day, udtInfo.InfoStd.InstallDate, Now) & "日"
                    End If
                Case Else
                    Me.lblCDKey.Text = udtInfo.InfoStd.CdKey
            End Select

        End If

        ' Both layouts hide the progress bar. Mode 0 shows only the message label, and any other
        ' value shows the OK, add-pack and CD-key buttons instead.
        Select Case mlngMode
            Case 0
                Me.cmdAddPack.Visible = False
                Me.cmdOK.Visible = False
                Me.ProgressBar1.Visible = False
                Me.lblMsg.Visible = True
                Me.cmdCdKey.Visible = False
            Case Else
                Me.cmdAddPack.Visible = True
                Me.cmdOK.Visible = True
                Me.ProgressBar1.Visible = False
                Me.cmdCdKey.Visible = True
                Me.lblMsg.Visible = False
        End Select

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
    End Sub

    Private Sub cmdCdKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCdKey.Click
        Dim lngRet As Long

        lngRet = fnGetCdKeyinput()

    End Sub

    ''' <summary>
    ''' Lets the user pick a .txt file from My Documents and passes it to gobjInfo.GetCDkeyFile. It
    ''' returns 0 if no existing file was chosen or registration failed. On a non-negative result it
    ''' sets DialogResult to OK, which closes the form when it is shown modally, and returns 1.
    ''' </summary>
    Private Function fnGetCdKeyFile() As Long
        Dim strLogic As String = ""
        Dim strFileName As String = ""
        Dim lngret As Long

        On Error Resume Next
        strFileName = My.Computer.FileSystem.SpecialDirectories.MyDocuments + "\*.txt"

        strLogic = fnGetFile(strFileName, enmFileType.enmTxt, "")
        If System.IO.File.Exists(strLogic) Then
        Else
            Exit Function
        End If
        lngret = gobjInfo.GetCDkeyFile(strLogic)

        Me.lblCDKey.Text = gobjInfo.InfoStd.DispCdKey
        If lngret >= 0 Then
            MsgBox("CDキーが登録されました。プログラムを再起動して下さい。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "CDキー登録")

            Me.DialogResult = Windows.Forms.DialogResult.OK
            fnGetCdKeyFile = 1
            Exit Function
        End If

    End Function

    ''' <summary>
    ''' Returns -1 when the input is empty, which includes a cancelled InputBox. A key is accepted
    ''' only when fnGetCDKeyMode returns a positive value and reports mode 2. The key, demo flag and
    ''' program mode are then written to gobjInfo and saved with SaveIni, and the new settings take
    ''' effect after a restart.
    ''' </summary>
    Private Function fnGetCdKeyinput() As Long
        If gobjInfo Is Nothing Then
            gobjInfo = New clsInfo
        End If

        Dim strInput As String
        Dim intMode As Integer
        Dim intProgramMode As Integer
        Dim intRegistMode As Integer
        Dim intRet As Integer

        Dim lngRet As Long

        strInput = InputBox("CDKeyを入力して下さい。" & vbCrLf & "XXXX-XXXX-XXXX-XXXX", "CDKey入力")
        If strInput.Length = 0 Then
            Return -1
        End If

        lngRet = gobjInfo.fnGetCDKeyMode(strInput, intMode, intProgramMode, intRet, intRegistMode)

        If lngRet > 0 And intMode = 2 Then
            ' A zero intRet marks the key as a trial (DemoMode -1), and any other value marks it
            ' as full (0).
            gobjInfo.InfoStd.DemoMode = IIf(intRet = 0, -1, 0) 'デモモードの判定
            gobjInfo.InfoStd.DispCdKey = strInput
            gobjInfo.InfoStd.CdKey = strInput
            gobjInfo.InfoStd.ProgramMode = intProgramMode
            gobjInfo.SaveIni()
        Else
            lngRet = -1
        End If

        If lngRet > 0 Then
            MsgBox("CDキーが登録されました。プログラムを再起動して下さい。", vbOKOnly + vbInformation, "CDキー登録")
        End If

        Return lngRet

    End Function


    Private Sub cmdAddPack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddPack.Click
        Dim lngret As Long = 0

        Dim strResult As MsgBoxResult

        ' DefaultButton2 makes No the default, so pressing Enter cancels the install.
        strResult = MsgBox("テンプレート定義追加パックを導入します。よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "追加")

        If strResult <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        lngret = fnAddPack()

        ' Only a positive result from fnAddPack counts as success; zero or a negative value shows
        ' the failure message.
        If lngret > 0 Then
            MsgBox("追加パックを導入しました。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "追加")
        Else
            MsgBox("追加パック導入できませんでした。管理者にご確認ください。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "追加")
        End If


    End Sub
End Class
