''' <summary>
''' Shows progress for a long-running operation: callers set MaxValue first, then push DataCount,
''' Msg and DntFileName, and each setter repaints at once so the form stays current while the caller
''' stays busy. The Cancel button sets a shared abort flag in modOnsNoteUsbCheck.
''' </summary>
Public NotInheritable Class frmProgressTrance
    Dim mstrdntFile As String = ""
    Dim mlngMax As Long = 0
    Dim mlngCount As Long = 0
    Dim mstrMsg As String = ""
    ' 値の設定
    Public WriteOnly Property MaxValue() As Long
        Set(ByVal value As Long)
            mlngMax = value
            ' CInt throws OverflowException for values above Integer.MaxValue.
            ProgressBar1.Maximum = CInt(mlngMax)
            Me.Refresh()
        End Set
    End Property

    Public WriteOnly Property DataCount() As Long
        Set(ByVal value As Long)
            mlngCount = value
            ' Counts beyond the maximum are stored but not shown, which avoids the ProgressBar's
            ' out-of-range exception; with max 10, count 11 leaves the bar unchanged, and before
            ' MaxValue is set any positive count is skipped.
            If mlngMax >= mlngCount Then
                ProgressBar1.Value = CInt(value)
                ProgressBar1.Update()
            End If
        End Set
    End Property

    Public WriteOnly Property Msg() As String
        Set(ByVal value As String)
            mstrMsg = value
            lblMsg.Text = mstrMsg
            Me.Update()
            lblMsg.Update()
            ProgressBar1.Update()
        End Set
    End Property

    Public WriteOnly Property DntFileName() As String
        Set(ByVal value As String)
            mstrdntFile = value
            lblFile.Text = mstrdntFile
            Me.Update()
            ProgressBar1.Update()
        End Set
    End Property

    Private Sub frmProgressTrance_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmdCancel.Visible = True
    End Sub


    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        modOnsNoteUsbCheck.gblnGetFileProcessAbort = True
        Me.Refresh()
        ' Processes pending window messages so the click and repaint take effect at once.
        Application.DoEvents()
    End Sub
End Class
