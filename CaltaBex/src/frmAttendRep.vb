''' <summary>
''' A dialog that picks a report entry from a combo box and sets X and Y axis offsets, each kept
''' within -100 to 100. The caller sets RepID, the paper filters and the default axes before showing
''' it. Load fills and positions the combo, and when both axes are zero it takes defaults from the
''' first RepDatas entry whose paper size and direction match the selected report. Changing the
''' selection shows that entry's defaults in labels, which cmdAttend copies into the spinners. OK
''' writes the parsed selection back to the properties and hides the form, so the caller can still
''' read them.
''' </summary>
Public Class frmAttendRep
  Private mstrRepID As String = ""
  Private mstrRepName As String = ""
  Private mintXDefAxis As Integer = 0
  Private mintYDefAxis As Integer = 0
  Private mlngPaperDirection As enmPaper = enmPaper.enmNon
  Private mlngPaperSize As enmPaperSize = enmPaperSize.enmNon
  Public Property PaperSize() As enmPaperSize
    Get
      Return mlngPaperSize
    End Get
    Set(ByVal Value As enmPaperSize)
      mlngPaperSize = Value
    End Set
  End Property

  Public Property PaperDirection() As enmPaper
    Get
      Return mlngPaperDirection
    End Get
    Set(ByVal Value As enmPaper)
      mlngPaperDirection = Value
    End Set
  End Property

  Public Property YDefAxis() As Integer
    Get
      Return mintYDefAxis
    End Get
    Set(ByVal Value As Integer)
      mintYDefAxis = Value
    End Set
  End Property

  Public Property XDefAxis() As Integer
    Get
      Return mintXDefAxis
    End Get
    Set(ByVal Value As Integer)
      mintXDefAxis = Value
    End Set
  End Property

  Public Property RepID() As String
    Get
      Return mstrRepID
    End Get
    Set(ByVal Value As String)
      mstrRepID = Value
    End Set
  End Property
  Public Property RepName() As String
    Get
      Return mstrRepName
    End Get
    Set(ByVal Value As String)
      mstrRepName = Value
    End Set
  End Property
  Private Sub frmAttendRep_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim lngRep As Long
    Dim blnSizeCheck As Boolean = True
    ' Any failing step is skipped silently; for example, a default outside the spinner range
    ' throws on assignment, and that value is simply left unchanged.
    On Error Resume Next
    ' The flag is True when either paper setting is still enmNon, and it is passed to the combo
    ' filler together with both settings.
    If mlngPaperSize = enmPaperSize.enmNon Or mlngPaperDirection = enmPaper.enmNon Then
      blnSizeCheck = True
    Else
      blnSizeCheck = False
    End If
    lngRep = fnSetRepDataToCombo(cboRep, gobjRMData.RepLists, blnSizeCheck, mlngPaperSize, mlngPaperDirection)
    modOnsNoteUsbCheck.FindDataToCombo(cboRep, mstrRepID)
    ' The range must be widened before Value is set, because the default minimum of 0 would reject
    ' a stored offset such as -20.
    nudAxisX.Minimum = -100
    nudAxisY.Minimum = -100
    nudAxisX.Maximum = 100
    nudAxisY.Maximum = 100
    nudAxisX.Value = mintXDefAxis
    nudAxisY.Value = mintYDefAxis
    ' A deliberate offset of 0,0 is treated the same as unset and is replaced by the looked-up
    ' defaults.
    If mintXDefAxis = 0 And mintYDefAxis = 0 Then
      Dim objRep As DalvaTec.clsRepList
      For Each objRep In gobjRMData.RepLists
        If objRep.RepID = mstrRepID Then
          Dim objXmlData As TelroLin.clsXmlData
          For Each objXmlData In gobjCallaVia.RepDatas
            If objXmlData.PaperSize = objRep.PaperSize And objXmlData.PapaerDirection = objRep.PaperType Then
              nudAxisX.Value = objXmlData.DefX
              nudAxisY.Value = objXmlData.DefY
              ' The fields are updated as well, so the properties report these defaults even if
              ' the dialog is cancelled.
              mintXDefAxis = CInt(objXmlData.DefX)
              mintYDefAxis = CInt(objXmlData.DefY)
              Exit For
            End If
          Next
          Exit For
        End If
      Next
    End If
  End Sub

  Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
    Dim strRep As String = ""
    Dim lngRep As Integer
    On Error Resume Next
    strRep = cboRep.Text
    If strRep.Length = 0 Then
      MsgBox("テンプレートが選択されていません。", MsgBoxStyle.Exclamation, "テンプレート割当")
      Exit Sub
    End If
    ' For "R01:Monthly" the colon is at index 3, Left gives "R01" and Mid from position 5 gives
    ' "Monthly". Only a colon after at least one character updates the properties.
    lngRep = strRep.IndexOf(":")
    If lngRep > 0 Then
      mstrRepID = Microsoft.VisualBasic.Left(strRep, lngRep)
      mstrRepName = Mid(strRep, lngRep + 2)
      mintXDefAxis = nudAxisX.Value
      mintYDefAxis = nudAxisY.Value
    End If
    Me.DialogResult = Windows.Forms.DialogResult.OK
    Me.Hide()
  End Sub

  Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
    Me.DialogResult = Windows.Forms.DialogResult.Cancel
    Me.Hide()
  End Sub
  Private Sub cmdAttend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAttend.Click
    On Error Resume Next
    ' Val reads the leading number of the label text; a value outside -100 to 100 is rejected by
    ' the spinner and skipped.
    nudAxisX.Value = Val(lblDefX.Text)
    nudAxisY.Value = Val(lblDefY.Text)
  End Sub

  Private Sub cboRep_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboRep.SelectedIndexChanged
    Dim objRep As DalvaTec.clsRepList
    Dim strRep As String = ""
    Dim objSub() As String = Nothing
    Dim strRepID As String = ""
    On Error Resume Next
    strRep = cboRep.Text
    If strRep.Length = 0 Then Exit Sub
    ' Only the part before the first colon is used as the ID. If no report or paper entry matches,
    ' the labels keep their previous values.
    If strRep.IndexOf(":") > 0 Then
      objSub = Split(strRep, ":")
      strRepID = objSub(0)
    End If
    For Each objRep In gobjRMData.RepLists
      If objRep.RepID = strRepID Then
        Dim objXmlData As TelroLin.clsXmlData
        For Each objXmlData In gobjCallaVia.RepDatas
          If objXmlData.PaperSize = objRep.PaperSize And objXmlData.PapaerDirection = objRep.PaperType Then
            lblDefX.Text = objXmlData.DefX
            lblDefY.Text = objXmlData.DefY
            Exit For
          End If
        Next
        Exit For
      End If
    Next
  End Sub
End Class
