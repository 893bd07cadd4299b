' Modal dialog for editing a template's index number, file name, paper size, paper direction and
' default X/Y values. The caller sets the properties and shows the form. Load copies the fields
' into the controls, and OK copies the controls back into the fields before hiding the form.
' Because the form is hidden rather than closed, the caller can still read the properties once
' DialogResult returns.
Option Strict Off
Option Explicit On 

Imports onsNoteConverter.OnsNoteConst
Imports onsNoteConverter.OnsNoteUtility

Public Class frmAxisStd
    Inherits System.Windows.Forms.Form
    Private mintIndexNo As Integer
    Private mstrRepID As String = ""
    Private mstrRepName As String = ""
    Private mstrRepFileName As String = ""
    Private mlngPaperSize As modOnsNoteUsbCheck.enmPaperSize
    Private mlngPaperDirection As modOnsNoteUsbCheck.enmPaper
    Private msngDefX As Single
    Private msngDefY As Single

    Private mdtmRenewal As Date

    Public Property DefX() As Single
        Get
            DefX = msngDefX
        End Get
        Set(ByVal Value As Single)
            msngDefX = Value
        End Set
    End Property
    Public Property DefY() As Single
        Get
            DefY = msngDefY
        End Get
        Set(ByVal Value As Single)
            msngDefY = Value
        End Set
    End Property
    Public Property IndexNo() As Integer
        Get
            IndexNo = mintIndexNo
        End Get
        Set(ByVal Value As Integer)
            mintIndexNo = Value
        End Set
    End Property
    Public Property RepID() As String
        Get
            RepID = mstrRepID
        End Get
        Set(ByVal Value As String)
            mstrRepID = Value
        End Set
    End Property

    Public Property RepName() As String
        Get
            RepName = mstrRepName
        End Get
        Set(ByVal Value As String)
            mstrRepName = Value
        End Set
    End Property

    Public Property RepFileName() As String
        Get
            RepFileName = mstrRepFileName
        End Get
        Set(ByVal Value As String)
            mstrRepFileName = Value
        End Set
    End Property

    ''' <summary>
    ''' The field holds a modOnsNoteUsbCheck.enmPaperSize value but is exposed as Long, which relies
    ''' on the implicit conversions allowed by Option Strict Off.
    ''' </summary>
    Public Property PaperSize() As Long
        Get
            PaperSize = mlngPaperSize
        End Get
        Set(ByVal Value As Long)
            mlngPaperSize = Value
        End Set
    End Property

    Public Property PaperDirection() As Long
        Get
            PaperDirection = mlngPaperDirection
        End Get
        Set(ByVal Value As Long)
            mlngPaperDirection = Value
        End Set
    End Property

    Private Sub frmAxisStd_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Errors are skipped. For example, a DefX outside NumericUpDown1's Minimum/Maximum throws,
        ' and the control keeps its previous value.
        On Error Resume Next
        ' The ID box shows IndexNo, and OK parses IndexNo back from this box.
        txtRepID.Text = mintIndexNo
        If mstrRepFileName.Length > 0 Then txtRepLorralorFile.Text = mstrRepFileName

        ' Any paper size other than enmA4 selects the A5 option, and any direction other than
        ' enmHol selects vertical.
        If mlngPaperSize = modOnsNoteUsbCheck.enmPaperSize.enmA4 Then
            optA4.Checked = True
            optA5.Checked = False
        Else
            optA4.Checked = False
            optA5.Checked = True
        End If
        If mlngPaperDirection = modOnsNoteUsbCheck.enmPaper.enmHol Then
            optHol.Checked = True
            optVer.Checked = False
        Else
            optHol.Checked = False
            optVer.Checked = True
        End If

        NumericUpDown1.Value = msngDefX
        NumericUpDown2.Value = msngDefY
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim strFName As String = ""

        On Error Resume Next

        ' The path is the application default path, then "\LORRALOR_Axis", then the file name held
        ' in the field at this point.
        strFName = modCommonRef.gobjInfo.AppDefaultPath & "\LORRALOR_Axis" & mstrRepFileName
        ' Val stops at the first non-numeric character, so "12ab" gives 12 and "ab" gives 0.
        mintIndexNo = Val(txtRepID.Text)
        ' An empty file box keeps the previous file name and skips the existence check.
        If txtRepLorralorFile.TextLength > 0 Then
            mstrRepFileName = txtRepLorralorFile.Text
            If System.IO.File.Exists(strFName) = False Then
                MsgBox("入力されたファイルが存在しません。", MsgBoxStyle.Exclamation, "テンプレート定義")
                ' The dialog stays open, but IndexNo and the file name have already been updated,
                ' while paper and default values have not.
                Exit Sub
            End If
        End If

        If optA4.Checked = True Then
            mlngPaperSize = modOnsNoteUsbCheck.enmPaperSize.enmA4
        Else
            mlngPaperSize = modOnsNoteUsbCheck.enmPaperSize.enmA5
        End If
        If optHol.Checked Then
            mlngPaperDirection = modOnsNoteUsbCheck.enmPaper.enmHol
        Else
            mlngPaperDirection = modOnsNoteUsbCheck.enmPaper.enmVer
        End If

        ' NumericUpDown.Value is Decimal and narrows to Single here.
        msngDefX = NumericUpDown1.Value
        msngDefY = NumericUpDown2.Value

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub
End Class
