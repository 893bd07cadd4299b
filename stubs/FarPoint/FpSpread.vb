' Stand-in for the FarPoint Spread grid control (not the vendor's library): the FpSpread control, shown through
' a DataGridView that displays and edits its active SheetView, with the events the CaltaBex forms handle.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace FarPoint.Win.Spread
    Public Enum ScrollBarPolicy
        AsNeeded = 0
    End Enum

    <Flags> Public Enum SelectionBlockOptions
        Cells = 1
        Sheet = 8
    End Enum

    Public Enum TabStripPolicy
        AsNeeded = 0
        Always = 1
    End Enum

    Public Enum TextTipPolicy
        Off = 0
        Floating = 1
    End Enum

    Public Enum VerticalPosition
        Nearest = 0
        Top = 1
        Center = 2
        Bottom = 3
    End Enum

    Public Enum HorizontalPosition
        Nearest = 0
        Center = 2
    End Enum

    Public Enum CellHorizontalAlignment
        General = 0
        Left = 1
        Center = 2
        Right = 3
    End Enum

    Public Class TipAppearance
        Public Property BackColor As Color
        Public Property ForeColor As Color
        Public Property Font As Font
    End Class

    Public Class StyleInfo
    End Class

    Public Class CellClickEventArgs
        Inherits EventArgs
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer

        Public Sub New(ByVal row As Integer, ByVal column As Integer)
            Me.Row = row
            Me.Column = column
        End Sub
    End Class

    Public Class EditorNotifyEventArgs
        Inherits EventArgs
    End Class

    Public Class TopChangeEventArgs
        Inherits EventArgs
    End Class

    Public Class SheetViewCollection
        Private ReadOnly mSpread As FpSpread
        Private ReadOnly mList As New List(Of SheetView)

        Friend Sub New(ByVal spread As FpSpread)
            mSpread = spread
        End Sub

        ''' <summary>Adds the sheets; the first one becomes the active sheet.</summary>
        Public Sub AddRange(ByVal sheets As SheetView())
            mList.AddRange(sheets)
            If mSpread.ActiveSheet Is Nothing AndAlso mList.Count > 0 Then mSpread.ActiveSheet = mList(0)
        End Sub
    End Class

    Public Class FpSpread
        Inherits Control
        Implements ISupportInitialize

        Friend ReadOnly Grid As New DataGridView
        Friend InitCount As Integer
        Private mSheet As SheetView
        Private mTop As Integer

        Public Event CellClick As EventHandler(Of CellClickEventArgs)
        Public Event CellDoubleClick As EventHandler(Of CellClickEventArgs)
        Public Event ComboSelChange As EventHandler(Of EditorNotifyEventArgs)
        Public Event TopChange As EventHandler(Of TopChangeEventArgs)

        Public Sub New()
            Sheets = New SheetViewCollection(Me)
            With Grid
                .Dock = DockStyle.Fill
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToResizeRows = False
                .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
                .ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.True
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            End With
            Controls.Add(Grid)
            ' Clicks on header cells raise no CellClick here, whereas FarPoint Spread raises it
            ' for them too and marks them in its event arguments.
            AddHandler Grid.CellClick, Sub(s, e) If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then RaiseEvent CellClick(Me, New CellClickEventArgs(e.RowIndex, e.ColumnIndex))
            AddHandler Grid.CellDoubleClick, Sub(s, e) If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then RaiseEvent CellDoubleClick(Me, New CellClickEventArgs(e.RowIndex, e.ColumnIndex))
            ' The vertical offset is compared, because Mono reports vertical scrolling as horizontal.
            AddHandler Grid.Scroll,
                Sub(s, e)
                    If Grid.VerticalScrollingOffset = mTop Then Exit Sub
                    mTop = Grid.VerticalScrollingOffset
                    RaiseEvent TopChange(Me, New TopChangeEventArgs)
                End Sub
            AddHandler Grid.DataError, Sub(s, e) e.ThrowException = False
            ' Check boxes and combo choices are stored as soon as they are clicked.
            AddHandler Grid.CurrentCellDirtyStateChanged,
                Sub(s, e)
                    If Grid.IsCurrentCellDirty AndAlso (TypeOf Grid.CurrentCell Is DataGridViewCheckBoxCell OrElse TypeOf Grid.CurrentCell Is DataGridViewComboBoxCell) Then
                        Grid.CommitEdit(DataGridViewDataErrorContexts.Commit)
                    End If
                End Sub
            AddHandler Grid.CellValueChanged, Sub(s, e) If mSheet IsNot Nothing AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then mSheet.CellEdited(e.RowIndex, e.ColumnIndex)
            AddHandler Grid.CurrentCellChanged, Sub(s, e) If mSheet IsNot Nothing Then mSheet.CurrentCellMoved(Grid.CurrentCellAddress)
            AddHandler Grid.CellPainting, AddressOf PaintBorder
        End Sub

        Public Property About As String
        ''' <summary>
        ''' From here to TextTipAppearance the values are only stored and never read by the grid,
        ''' whereas FarPoint Spread applies them to editing, scroll bars, selection, sheet tabs and
        ''' text tips.
        ''' </summary>
        Public Property EditModeReplace As Boolean
        Public Property AllowEditOverflow As Boolean
        Public Property HorizontalScrollBarPolicy As ScrollBarPolicy
        Public Property VerticalScrollBarPolicy As ScrollBarPolicy
        Public Property SelectionBlockOptions As SelectionBlockOptions
        Public Property TabStripPolicy As TabStripPolicy
        Public Property TextTipPolicy As TextTipPolicy
        Public Property TextTipAppearance As TipAppearance
        Public ReadOnly Property Sheets As SheetViewCollection

        ''' <summary>The sheet the grid shows.</summary>
        Public Property ActiveSheet As SheetView
            Get
                Return mSheet
            End Get
            Set(ByVal value As SheetView)
                mSheet = value
                If value IsNot Nothing Then value.Attach(Me)
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            InitCount += 1
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            InitCount -= 1
            If mSheet IsNot Nothing Then mSheet.Rebuild()
        End Sub

        ' Split viewports are not shown: the grid has a single one.
        Public Sub SetViewportLeftColumn(ByVal rowViewportIndex As Integer, ByVal columnViewportIndex As Integer, ByVal column As Integer)
        End Sub

        ''' <summary>
        ''' An empty body, so no viewport becomes active, unlike FarPoint Spread, where this call
        ''' changes the active viewport.
        ''' </summary>
        Public Sub SetActiveViewport(ByVal rowViewportIndex As Integer, ByVal columnViewportIndex As Integer, ByVal unused As Integer)
        End Sub

        ''' <summary>Scrolls the active row into view at the given vertical position.</summary>
        Public Sub ShowActiveCell(ByVal v As VerticalPosition, ByVal h As HorizontalPosition)
            If mSheet Is Nothing OrElse mSheet.ActiveRowIndex >= Grid.RowCount Then Exit Sub
            Dim row As Integer = mSheet.ActiveRowIndex
            Dim shown As Integer = Math.Max(1, Grid.DisplayedRowCount(False))
            Dim first As Integer = Grid.FirstDisplayedScrollingRowIndex
            ' Only the vertical position is used and h is ignored, so the active column is not
            ' scrolled into view as FarPoint Spread does.
            Select Case v
                Case VerticalPosition.Top : first = row
                Case VerticalPosition.Center : first = row - shown \ 2
                Case VerticalPosition.Bottom : first = row - shown + 1
                Case Else : If row < first OrElse row >= first + shown Then first = row
            End Select
            Try
                Grid.FirstDisplayedScrollingRowIndex = Math.Max(0, first)
            Catch ex As InvalidOperationException
                ' A hidden row cannot be the first one shown; the view stays where it is.
            End Try
        End Sub

        Friend Sub RaiseComboSelChange()
            RaiseEvent ComboSelChange(Me, New EditorNotifyEventArgs)
        End Sub

        Protected Overrides Sub OnContextMenuStripChanged(ByVal e As EventArgs)
            Grid.ContextMenuStrip = ContextMenuStrip
            MyBase.OnContextMenuStripChanged(e)
        End Sub

        Private Sub PaintBorder(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs)
            If mSheet Is Nothing OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
            Dim border As FarPoint.Win.LineBorder = TryCast(mSheet.Cells(e.RowIndex, e.ColumnIndex).Border, FarPoint.Win.LineBorder)
            If border Is Nothing OrElse border.Thickness <= 0 Then Exit Sub
            e.Paint(e.CellBounds, DataGridViewPaintParts.All)
            Using pen As New Pen(border.Color, border.Thickness)
                Dim half As Integer = border.Thickness \ 2
                e.Graphics.DrawRectangle(pen, e.CellBounds.X + half, e.CellBounds.Y + half, e.CellBounds.Width - border.Thickness, e.CellBounds.Height - border.Thickness)
            End Using
            e.Handled = True
        End Sub
    End Class
End Namespace
