Option Strict Off
Option Explicit On
Public Class frmUserInfo
	Inherits System.Windows.Forms.Form
	Dim mstrUserID As String
    Private m_Privilige() As Object
	Dim mstrGroupName() As String
	Private m_szUserID As String
	Private m_nNodeID As Integer
	Private m_szTextFIR As String
	Private mlngMaxID As Integer
	Private mblnDBOnly As Boolean
	Private mlngUserID As Integer
	Private mstrUserName As String
	Private mstrUserTel As String
	Private mstrUserComp As String
	Private mstrUseID As String
	Private mobjForm As System.Windows.Forms.Form
	Private mdtmSelectDate As Date
	Private mblnNewUser As Boolean
	
	''' <summary>
	''' Passes the key code to SendKeyAction, which receives it by reference here, so any change it
	''' makes is visible to the caller.
	''' </summary>
	Private Sub cboCountry_KeyPress(ByRef KeyAscii As Short)
		Call SendKeyAction(KeyAscii, Nothing)
	End Sub
	
	Private Sub cboData_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
		' SendKeyAction gets the key as a Short code. Writing the code back into KeyChar lets
		' SendKeyAction replace the key, and a code of 0 sets Handled so the combo box never
		' receives the key.
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		
		SendKeyAction(KeyAscii, Nothing)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''' <summary>
	''' Same key filtering as the other combo handlers. This is the handler bound to cboJobType
	''' through its Handles clause.
	''' </summary>
	Private Sub cboJobType_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cboJobType.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		
		Call SendKeyAction(KeyAscii, Nothing)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub cboPost_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		
		Call SendKeyAction(KeyAscii, Nothing)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub cboUser_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		
		Call SendKeyAction(KeyAscii, Nothing)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub cboUsrClass_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		
		Call SendKeyAction(KeyAscii, Nothing)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''' <summary>
	''' Saves the form, reports the outcome and sets DialogResult, which closes a modally shown
	''' dialog. A result above 0 counts as success. Otherwise the result is negated for the log, so
	''' a -1 from UserDataSave is logged as 1 and a 0 from a failed ID check as 0.
	''' </summary>
	Private Sub cmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click
		
		Dim strMsg As String
        Dim nResult As Integer

        On Error Resume Next

        Dim strUserID As String = Trim(_txtUser_0.Text)
        nResult = AddUserRegisterToDB(strMsg)
        If nResult > 0 Then
            MsgBox("ユーザデータを登録しました。", MsgBoxStyle.Information, Me.Text)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            ' strMsg is never assigned unless the ID check fails. An unassigned string compares
            ' equal to "" in VB, so the generic failure text is shown instead.
            MsgBox(IIf(strMsg <> "", strMsg, "ユーザデータの登録ができませんでした。"), MsgBoxStyle.Exclamation, Me.Text)
            gobjLogging.ErrLog(-nResult, "FRM", Me.Name & ":cmdAdd_Click Method 登録NG" & strUserID, Nothing)
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
        ' The same test as the success branch above. The trimmed ID is stored so the caller can
        ' read it back through UserID.
        If nResult >= 1 Then
            mstrUserID = strUserID
            Me.Hide()


        End If

    End Sub

    ''' <summary>
    ''' ユーザーデータをDBに登録
    ''' </summary>
    ''' <remarks>ユーザIDキーは登録後ユーザー管理では変更不可</remarks>
    Private Function AddUserRegisterToDB(ByRef strMsg As String) As Integer
        On Error Resume Next

        Dim iRet As Integer

        Dim strUserID As String = Trim(_txtUser_0.Text)
        ' IsNumeric rejects an empty ID as well as mixed text such as "12a". The function then
        ' exits with its default return of 0, which cmdAdd_Click treats as failure and shows
        ' strMsg.
        If Not IsNumeric(strUserID) Then
            'ユーザID必須
            strMsg = "ユーザIDが入力されていません。"
            Exit Function
        End If

        Dim strPassword As String = Trim(Me.txtPassword.Text)

        ' This is -1 for a duplicate new ID or a caught error; otherwise it is the result of
        ' Users.Update.
        iRet = UserDataSave(strUserID)

        'ユーザーIDは登録後、キーなので書き換えることができなくなる。
        mstrUserID = _txtUser_0.Text

        AddUserRegisterToDB = iRet
        If Err.Number <> 0 Then
            gobjLogging.ErrLog(-Err.Number, "FRM", Me.Name & ":AddUserRegisterToAM Method" & Err.Description, Nothing)
        End If
    End Function

    Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
        mstrUserID = ""
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Sets the form's mode. An empty UserID opens a blank form for a new user, and any other value
    ''' loads that user's data.
    ''' </summary>
    Private Sub frmUseDetail_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Short
        Dim nResult As Integer
        Dim szNull As String = ""

        On Error Resume Next
        With Me
            ''/*** DB関連 ***/
            'User - - - - - - - - - - - - - -  add start -1 2007.02.19
            _txtUser_0.MaxLength = gobjInfo.InfoStd.UserIDLen
            ' Builds a string of "0" characters as long as the ID limit, so a UserIDLen of 5 gives
            ' "00000".
            For i = 1 To _txtUser_0.MaxLength
                szNull = szNull & "0"
            Next
            'User - - - - - - - - - - - - - -  add end   -1 2007.02.19
            mblnNewUser = False
            If mstrUserID = "" Then
                '==== 新規登録 ====
                _txtUser_0.Text = ""
                mblnNewUser = True
            Else
                nResult = UserDataLoad(mstrUserID)
                ' An existing user's ID is locked on the form because UserDataSave finds the
                ' record to update by this ID.
                _txtUser_0.ReadOnly = True
            End If
        End With
        If Err.Number <> 0 Then
            gobjLogging.ErrLog(-Err.Number, "FRM", Me.Name & ":Form_Load Method" & Err.Description, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' The caller sets this before showing the form to choose new or edit mode. cmdClose_Click
    ''' clears it to "" and a successful save sets it to the saved ID.
    ''' </summary>
    Public Property UserID() As String
        Get
            UserID = mstrUserID
        End Get
        Set(ByVal Value As String)
            mstrUserID = Value
        End Set
    End Property

    Public Property DBOnly() As Boolean
        Get
            DBOnly = mblnDBOnly
        End Get
        Set(ByVal Value As Boolean)
            mblnDBOnly = Value
        End Set
    End Property

    Public WriteOnly Property UserName() As String
        Set(ByVal Value As String)
            mstrUserName = Value
        End Set
    End Property

    Public WriteOnly Property UserTel() As String
        Set(ByVal Value As String)
            mstrUserTel = Value
        End Set
    End Property

    Public WriteOnly Property UserComp() As String
        Set(ByVal Value As String)
            mstrUserComp = Value
        End Set
    End Property

    Public WriteOnly Property OwnerForm() As Object
        Set(ByVal Value As Object)
            mobjForm = Value
        End Set
    End Property

    Public WriteOnly Property SelectDate() As System.DateTime
        Set(ByVal Value As Date)
            mdtmSelectDate = Value
        End Set
    End Property

    ''' <summary>
    ''' ユーザーデータをDBから取得し、ユーザー情報ダイアログに読み込み
    ''' </summary>
    Private Function UserDataLoad(ByRef strUserID As String) As Integer
        On Error Resume Next

        Dim iDepartment As Integer
        Dim iRet As Integer
        Dim oUsers As DalvaTec.clsUser

        ' Find is expected to fill gobjRMData.Users with the records matching the ID. Its return
        ' value is not used; the loop below does an exact string match instead.
        iRet = gobjRMData.Users.Find(strUserID, "", "", "", "", True)

        iDepartment = 0
        For Each oUsers In gobjRMData.Users
            If strUserID = oUsers.UserID Then
                Me._txtUser_0.Text = oUsers.UserID
                Me._txtUser_1.Text = oUsers.UserName
                Me._txtUser_2.Text = oUsers.Department
                Me._txtUser_3.Text = oUsers.EmployNo
                Me._txtUser_5.Text = oUsers.Comments
                Me._txtUser_8.Text = oUsers.UserAddress
                Me._txtUser_9.Text = oUsers.TelNo
                Me._txtUser_10.Text = oUsers.MailAddress
                Me._txtUser_14.Text = oUsers.Kana
                Me.cboJobType.Text = oUsers.JobType
                ' A Sex value of 0 selects option 0, and any other value selects option 1.
                ' UserDataSave writes 1 or 0 back, so the two stay symmetric.
                Me._optSexType_0.Checked = IIf(oUsers.Sex = 0, True, False)
                Me._optSexType_1.Checked = Not Me._optSexType_0.Checked
                Me.txtPassword.Text = oUsers.Password
                Exit For
            End If
        Next

        ' iDepartment is never changed, so this always returns 0, whatever was found.
        UserDataLoad = iDepartment
        If Err.Number <> 0 Then

            gobjLogging.ErrLog(-Err.Number, "FRM", Me.Name & ":UserDataLoad Method" & Err.Description, Nothing)

        End If

    End Function


    ''' <summary>
    ''' ユーザーデータをDBに登録
    ''' </summary>
    Private Function UserDataSave(ByRef strUserID As String) As Integer
        On Error GoTo ErrHandler

        Dim strPassword As String = ""
        Dim bolAuthFirst As Boolean = False
        Dim bolFoundUserID As Boolean = False
        Dim bolFoundData As Boolean = False
        Dim bolPassword As Boolean = False
        Dim iResult As Integer
        Dim objUsers As DalvaTec.clsUser
        Dim strKey As String

        ' The collection is emptied first, so after Find it holds only the records for this ID.
        ' The new-record and duplicate checks below depend on that.
        gobjRMData.Users.DeleteAllCollection()

        '追加時重複チェック
        iResult = gobjRMData.Users.Find(strUserID, "", "", "", "", True)
        ' For a new user any existing match is a duplicate. In edit mode a match is the record to
        ' update.
        If mblnNewUser And iResult > 0 Then
            UserDataSave = -1
            MsgBox("すでに存在するユーザID/社員番号です。", MsgBoxStyle.Critical, Nothing)
            Exit Function
        End If
        ' When nothing matches, an entry keyed "0" is added and given the ID. The loop below then
        ' fills it through the same path as an existing record, and Update persists it.
        If iResult = 0 Then
            gobjRMData.Users.Add("0")
            gobjRMData.Users.Item("0").UserID = strUserID
        End If

        bolFoundUserID = False
        For Each objUsers In gobjRMData.Users
            With objUsers
                If .UserID = strUserID Then
                    '--- Update
                    .UserID = strUserID
                    .UserName = Trim(Me._txtUser_1.Text)
                    .Department = Trim(Me._txtUser_2.Text)
                    ' A blank employee number defaults to the user ID. For example, ID "1001" with
                    ' an empty field stores EmployNo "1001".
                    .EmployNo = IIf(Trim(Me._txtUser_3.Text) = "", .UserID, Trim(Me._txtUser_3.Text))
                    .Comments = Trim(Me._txtUser_5.Text)
                    .UserAddress = Trim(Me._txtUser_8.Text)
                    .TelNo = Trim(Me._txtUser_9.Text)
                    .MailAddress = Trim(Me._txtUser_10.Text)
                    .Kana = Trim(Me._txtUser_14.Text)
                    strPassword = Me.txtPassword.Text
                    ' An empty password box leaves the stored password unchanged, so an edit never
                    ' clears a password by accident.
                    If strPassword <> "" Then
                        If .Password <> strPassword Then
                            bolPassword = True
                        End If
                        .Password = strPassword
                    End If
                    .Sex = IIf(Me._optSexType_1.Checked, 1, 0)
                    .JobType = Trim(Me.cboJobType.Text)
                    strKey = .Key
                    Exit For
                End If
            End With
        Next
        ' Update's return value becomes the function result, and cmdAdd_Click treats any value
        ' above 0 as a successful save.
        iResult = gobjRMData.Users.Update("")

        UserDataSave = iResult
        Exit Function
' Any runtime error in the save ends up here and returns -1, the same value used for a duplicate
' ID.
ErrHandler:
        UserDataSave = -1
        If Err.Number <> 0 Then
            gobjLogging.ErrLog(-Err.Number, "FRM", Me.Name & ":UserDataSave Method" & Err.Description, Nothing)
        End If
    End Function


    Private Sub frmUseDetail_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Drops the reference to the form that was set through OwnerForm.
        mobjForm = Nothing
    End Sub

    ''' <summary>
    ''' Checks whether the typed ID already exists without saving anything. The text is not trimmed,
    ''' so only a completely empty box is skipped.
    ''' </summary>
    Private Sub cmdCheckUserID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheckUserID.Click
        On Error Resume Next
        Dim lResult As Long
        Dim strUserID As String = _txtUser_0.Text
        If strUserID.Length = 0 Then
            Exit Sub
        End If
        lResult = gobjRMData.Users.Find(strUserID, "", "", "", "", False)
        ' The answer comes from how many records the collection holds after Find, not from Find's
        ' return value.
        If gobjRMData.Users.Count > 0 Then
            MsgBox("このユーザIDは既にデータベースに登録されています。", MsgBoxStyle.Exclamation)
        Else
            MsgBox("このユーザIDは新規に登録できます。", MsgBoxStyle.Information)
        End If

    End Sub
End Class
