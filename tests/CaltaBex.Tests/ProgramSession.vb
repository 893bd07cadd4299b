Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports CaltaBex
Imports Xunit

''' <summary>
''' The program started as My.Application starts it (the default instance of frmTaskMain shown), on
''' a settings section and folders of its own: the per-user VB settings of the assembly and the
''' axis settings file are put aside, the database and work folders point at a temp folder, and
''' everything is put back on Dispose. The modal windows that an action opens get the answers
''' given to Perform, in order; any other modal window is cancelled and fails the test, and so does
''' an exception that the message loop would only print or that an answer throws.
''' </summary>
Public NotInheritable Class ProgramSession
    Implements IDisposable

    Private Shared ReadOnly Sections As String() = {"STD_SEC", "TRNCE_FLDR"}

    Public ReadOnly Tmp As New TempFolder
    Public ReadOnly AppName As String = CaltaBex.My.MyProject.Application.Info.AssemblyName
    Public ReadOnly AppPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "Tegakitous", "DB")
    Public ReadOnly AxisSettings As String = Path.Combine(AppPath, "RepCnf.xml")
    Public Main As frmMain

    Private ReadOnly mSaved As New Dictionary(Of String, String(,))
    Private ReadOnly mMadeFolders As New List(Of String)
    Private mSavedAxisSettings As Byte()
    Private ReadOnly mAnswers As New Queue(Of Action(Of Form))
    Private ReadOnly mUnexpected As New List(Of String)
    Private WithEvents mTimer As New Timer With {.Interval = 50}
    Private mAnswered As Form
    Private ReadOnly mAnswering As New List(Of Form)

    Public Sub New()
        For Each p As String In {Path.GetDirectoryName(AppPath), AppPath, Path.Combine(AppPath, "LORRALOR_Axis"), Path.Combine(AppPath, "LORRALOR_Form"), Path.Combine(AppPath, "BeforeTemp")}
            If Not Directory.Exists(p) Then mMadeFolders.Insert(0, p)
        Next
        ' A first start copies the axis and memo forms installed beside the program; under the test
        ' runner My.Application's folder is not CaltaBex's, so the session installs them the same way.
        Dim installed As String = Path.Combine(Path.GetDirectoryName(New Uri(GetType(frmMain).Assembly.CodeBase).LocalPath), "LORRALOR_Axis")
        For Each folder As String() In {({"LORRALOR_Axis", "A"}), ({"LORRALOR_Form", "Memo"})}
            If Not Directory.Exists(Path.Combine(AppPath, folder(0))) Then
                Directory.CreateDirectory(Path.Combine(AppPath, folder(0)))
                For Each f As String In Directory.GetFiles(installed, folder(1) & "*")
                    File.Copy(f, Path.Combine(AppPath, folder(0), Path.GetFileName(f)))
                Next
            End If
        Next
        ' The axis settings are put aside too: without them the installed ones are read.
        If File.Exists(AxisSettings) Then mSavedAxisSettings = File.ReadAllBytes(AxisSettings) : File.Delete(AxisSettings)
        For Each sec As String In Sections
            mSaved(sec) = CType(GetAllSettings(AppName, sec), String(,))
        Next
        If mSaved.Values.Any(Function(v) v IsNot Nothing) Then DeleteSetting(AppName)
        SaveSetting(AppName, "STD_SEC", "DbPath", Tmp.File("db"))
        SaveSetting(AppName, "STD_SEC", "TempFolder", Tmp.File("temp"))
        SaveSetting(AppName, "STD_SEC", "CSVExportFolder", Tmp.Path)
        SaveSetting(AppName, "TRNCE_FLDR", "TargetFolder", Tmp.File("target"))
        AddHandler Application.ThreadException, AddressOf Failed
        mTimer.Start()
    End Sub

    ''' <summary>Shows the main form as the application framework does and returns frmMain.</summary>
    Public Function Start() As frmMain
        CaltaBex.My.MyProject.Forms.frmTaskMain.Show()
        Pump()
        Main = Application.OpenForms.OfType(Of frmMain)().Single()
        Return Main
    End Function

    ''' <summary>Closes every window and the database, as an exit does.</summary>
    Public Sub [Stop]()
        mAnswers.Clear()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            f.Close()
        Next
        If modCommonRef.gobjRMData IsNot Nothing Then modCommonRef.gobjRMData.CloseDB()
        Pump()
    End Sub

    ''' <summary>Runs a user's action; the modal windows it opens get the answers, in order.</summary>
    Public Sub Perform(ByVal action As Action, ByVal ParamArray dialogs As Action(Of Form)())
        For Each d As Action(Of Form) In dialogs
            mAnswers.Enqueue(d)
        Next
        action()
        Pump()
        Assert.Empty(mUnexpected)
        Assert.True(mAnswers.Count = 0, mAnswers.Count & " dialog(s) did not open")
    End Sub

    ''' <summary>Clicks a menu or tool item of a form; the dialogs it opens get the answers.</summary>
    Public Sub Click(ByVal item As ToolStripItem, ByVal ParamArray dialogs As Action(Of Form)())
        Perform(Sub() item.PerformClick(), dialogs)
    End Sub

    ''' <summary>Clicks a button of a form; the dialogs it opens get the answers.</summary>
    Public Sub Click(ByVal button As Button, ByVal ParamArray dialogs As Action(Of Form)())
        Perform(Sub() button.PerformClick(), dialogs)
    End Sub

    ''' <summary>Presses the button of a message box or dialog that gives this result.</summary>
    Public Shared Function Press(ByVal result As DialogResult) As Action(Of Form)
        Return Sub(f As Form)
                   Dim b As Button = All(Of Button)(f).FirstOrDefault(Function(x) x.DialogResult = result AndAlso x.Visible)
                   If b IsNot Nothing Then b.PerformClick() Else f.DialogResult = result
               End Sub
    End Function

    ''' <summary>In Mono's file or folder dialog: goes to the folder of the path, types the whole path (a save dialog
    ''' would put a bare name in its own last folder) and presses OK/Open/Save.</summary>
    Public Shared Function Choose(ByVal fullPath As String, Optional ByVal isFolder As Boolean = False) As Action(Of Form)
        Return Sub(f As Form)
                   Dim name As ComboBox = All(Of ComboBox)(f).FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                   If name Is Nothing Then
                       ' The folder dialog: its tree selects the path given to SelectedPath; set it through the dialog object.
                       Dim dlg As Object = f.GetType().GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic)?.GetValue(f)
                       CType(dlg, FolderBrowserDialog).SelectedPath = fullPath
                       f.DialogResult = DialogResult.OK
                       Return
                   End If
                   name.Text = If(isFolder, fullPath, Path.GetDirectoryName(fullPath))
                   CType(f.AcceptButton, Button).PerformClick()
                   If Not isFolder Then
                       name.Text = fullPath
                       CType(f.AcceptButton, Button).PerformClick()
                   End If
               End Sub
    End Function

    ''' <summary>The text of Mono's message box, or the texts of a dialog's controls.</summary>
    Public Shared Function TextOf(ByVal f As Form) As String
        Dim message As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        Return f.Text & ": " & If(message IsNot Nothing, CStr(message.GetValue(f)), String.Join(" ", All(Of Control)(f).Select(Function(c) c.Text)))
    End Function

    Public Shared Iterator Function All(Of T As Control)(ByVal parent As Control) As IEnumerable(Of T)
        For Each c As Control In parent.Controls
            If TypeOf c Is T Then Yield CType(c, T)
            For Each inner As T In All(Of T)(c)
                Yield inner
            Next
        Next
    End Function

    Public Shared Sub Pump()
        For i As Integer = 1 To 10
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Next
    End Sub

    Private Sub Failed(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
        mUnexpected.Add(e.Exception.ToString())
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
        ' A dialog's form may be shown again for the next question: it is new once it was hidden,
        ' unless its answer is still running (a window that hides itself while its own dialog is open).
        If mAnswered IsNot Nothing AndAlso Not mAnswered.Visible Then mAnswered = Nothing
        Dim dialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso f IsNot mAnswered AndAlso Not mAnswering.Contains(f))
        If dialog Is Nothing Then Return
        mAnswered = dialog
        If mAnswers.Count > 0 Then
            ' Later, so that a dialog opened by the answer gets its own; a failing answer cancels its dialog.
            Dim answer As Action(Of Form) = mAnswers.Dequeue()
            dialog.BeginInvoke(New Action(Sub()
                                              mAnswering.Add(dialog)
                                              Try
                                                  answer(dialog)
                                              Catch ex As Exception
                                                  mUnexpected.Add(ex.ToString())
                                                  If dialog.Visible Then dialog.DialogResult = DialogResult.Cancel
                                              Finally
                                                  mAnswering.Remove(dialog)
                                              End Try
                                          End Sub))
        Else
            mUnexpected.Add(TextOf(dialog))
            dialog.DialogResult = DialogResult.Cancel
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        [Stop]()
        mTimer.Dispose()
        RemoveHandler Application.ThreadException, AddressOf Failed
        DeleteSetting(AppName)
        For Each sec As String In Sections
            If mSaved(sec) IsNot Nothing Then
                For i As Integer = 0 To mSaved(sec).GetUpperBound(0)
                    SaveSetting(AppName, sec, mSaved(sec)(i, 0), mSaved(sec)(i, 1))
                Next
            End If
        Next
        For Each p As String In mMadeFolders
            If Directory.Exists(p) Then Directory.Delete(p, True)
        Next
        If File.Exists(AxisSettings) Then File.Delete(AxisSettings)
        If mSavedAxisSettings IsNot Nothing Then File.WriteAllBytes(AxisSettings, mSavedAxisSettings)
        Tmp.Dispose()
    End Sub

End Class
