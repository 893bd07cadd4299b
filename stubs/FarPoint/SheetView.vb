' Stand-in for the FarPoint Spread grid control (not the vendor's library): the SheetView holds the cells, rows
' and columns (values stay in hidden and zero-width columns too) and mirrors them into its FpSpread's DataGridView.
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports FarPoint.Win.Spread.CellType

Namespace FarPoint.Win.Spread
    Friend Class CellData
        Public Value As Object
        Public CellType As ICellType
        Public Locked As Boolean?
        Public BackColor As Color
        Public Border As FarPoint.Win.IBorder
        Public ParseFormatInfo As IFormatProvider
        Public ParseFormatString As String
        Public ColumnSpan As Integer = 1
    End Class

    Friend Class RowData
        Public Label As String
        Public Height As Single = 20
        Public BackColor As Color
        Public ReadOnly Cells As New Dictionary(Of Integer, CellData)
    End Class

    Friend Class ColData
        Public CellType As ICellType
        Public Width As Single = 60
        Public Visible As Boolean = True
        Public Locked As Boolean
        Public Resizable As Boolean = True
        Public HorizontalAlignment As CellHorizontalAlignment
    End Class

    Public Class SheetView
        Implements ISupportInitialize

        Friend ReadOnly DataRows As New List(Of RowData)
        Friend ReadOnly HeaderRows As New List(Of RowData)
        Friend ReadOnly Cols As New List(Of ColData)
        Friend ReadOnly RowHeaderCols As New List(Of ColData)
        Private mSpread As FpSpread
        Private mInit As Integer
        Private mSyncing As Boolean
        Private mActiveRow As Integer
        Private mFrozen As Integer
        Private mLockBackColor As Color

        Public Sub New()
            Cells = New Cells(Me, False)
            Columns = New Columns(Me, False)
            Rows = New Rows(Me, False)
            ColumnHeader = New ColumnHeader(Me)
            RowHeader = New RowHeader(Me)
            Reset()
        End Sub

        ''' <summary>
        ''' SheetName is only stored and never shown, since this grid has no sheet tabs as FarPoint
        ''' Spread has.
        ''' </summary>
        Public Property SheetName As String
        Public Property ReferenceStyle As FarPoint.Win.Spread.Model.ReferenceStyle
        Public ReadOnly Property Cells As Cells
        Public ReadOnly Property Columns As Columns
        Public ReadOnly Property Rows As Rows
        Public ReadOnly Property ColumnHeader As ColumnHeader
        Public ReadOnly Property RowHeader As RowHeader

        ''' <summary>Back to an empty sheet with one column header row.</summary>
        Public Sub Reset()
            DataRows.Clear()
            Cols.Clear()
            HeaderRows.Clear()
            HeaderRows.Add(New RowData)
            RowHeaderCols.Clear()
            RowHeaderCols.Add(New ColData With {.Width = 40})
            mFrozen = 0
            mLockBackColor = Color.Empty
            Rebuild()
        End Sub

        Public Property RowCount As Integer
            Get
                Return DataRows.Count
            End Get
            Set(ByVal value As Integer)
                Dim old As Integer = DataRows.Count
                If value < old Then DataRows.RemoveRange(value, old - value)
                While DataRows.Count < value
                    DataRows.Add(New RowData)
                End While
                If Live() AndAlso Grid.ColumnCount > 0 Then
                    Grid.RowCount = value
                    For r As Integer = old To value - 1
                        SyncRow(r)
                    Next
                End If
            End Set
        End Property

        Public Property ColumnCount As Integer
            Get
                Return Cols.Count
            End Get
            Set(ByVal value As Integer)
                If value < Cols.Count Then
                    Cols.RemoveRange(value, Cols.Count - value)
                    For Each row As RowData In DataRows.Concat(HeaderRows)
                        For Each c As Integer In row.Cells.Keys.Where(Function(k) k >= value).ToList()
                            row.Cells.Remove(c)
                        Next
                    Next
                End If
                While Cols.Count < value
                    Cols.Add(New ColData)
                End While
                Rebuild()
            End Set
        End Property

        Public Property FrozenColumnCount As Integer
            Get
                Return mFrozen
            End Get
            Set(ByVal value As Integer)
                mFrozen = value
                Rebuild()
            End Set
        End Property

        ''' <summary>Back colour of locked cells that have no colour of their own.</summary>
        Public Property LockBackColor As Color
            Get
                Return mLockBackColor
            End Get
            Set(ByVal value As Color)
                mLockBackColor = value
                Rebuild()
            End Set
        End Property

        Public Sub SetValue(ByVal row As Integer, ByVal column As Integer, ByVal value As Object)
            Cells(row, column).Value = value
        End Sub

        ''' <summary>The value as written; Nothing for an empty cell.</summary>
        Public Function GetValue(ByVal row As Integer, ByVal column As Integer) As Object
            Return Cells(row, column).Value
        End Function

        Public Function GetCellType(ByVal row As Integer, ByVal column As Integer) As ICellType
            Return TypeAt(row, column)
        End Function

        Public Sub SetRowHeight(ByVal row As Integer, ByVal height As Integer)
            Rows(row).Height = height
        End Sub

        Public ReadOnly Property ActiveRowIndex As Integer
            Get
                Return mActiveRow
            End Get
        End Property

        Public ReadOnly Property ActiveRow As Row
            Get
                Return Rows(mActiveRow)
            End Get
        End Property

        Public Sub SetActiveCell(ByVal row As Integer, ByVal column As Integer)
            mActiveRow = row
            If Not Live() OrElse row < 0 OrElse row >= Grid.RowCount OrElse column < 0 OrElse column >= Grid.ColumnCount Then Exit Sub
            If Grid.Rows(row).Visible AndAlso Grid.Columns(column).Visible Then Grid.CurrentCell = Grid(column, row)
        End Sub

        ''' <summary>Moves a row, with its values and formats, to another position.</summary>
        Public Sub MoveRow(ByVal fromIndex As Integer, ByVal toIndex As Integer, ByVal moveSpans As Boolean)
            ' moveSpans is never read: spans live in each cell's data and so always move with the
            ' row, even when it is False, whereas FarPoint Spread moves spans only when it is
            ' True.
            If fromIndex < 0 OrElse fromIndex >= DataRows.Count OrElse toIndex < 0 OrElse toIndex >= DataRows.Count Then Exit Sub
            Dim row As RowData = DataRows(fromIndex)
            DataRows.RemoveAt(fromIndex)
            DataRows.Insert(toIndex, row)
            For r As Integer = Math.Min(fromIndex, toIndex) To Math.Max(fromIndex, toIndex)
                SyncRow(r)
            Next
        End Sub

        ''' <summary>Inserts empty rows before the given row; the rows below shift down.</summary>
        Public Sub AddRows(ByVal row As Integer, ByVal count As Integer)
            row = Math.Max(0, Math.Min(row, DataRows.Count))
            For i As Integer = 1 To count
                DataRows.Insert(row, New RowData)
            Next
            If Not Live() OrElse Grid.ColumnCount = 0 Then Exit Sub
            Grid.Rows.Insert(row, count)
            For r As Integer = row To DataRows.Count - 1
                SyncRow(r)
            Next
        End Sub

        ''' <summary>Removes rows; the rows below shift up.</summary>
        Public Sub RemoveRows(ByVal row As Integer, ByVal count As Integer)
            If row < 0 OrElse row >= DataRows.Count Then Exit Sub
            count = Math.Min(count, DataRows.Count - row)
            DataRows.RemoveRange(row, count)
            If Not Live() OrElse Grid.ColumnCount = 0 Then Exit Sub
            For i As Integer = 1 To count
                Grid.Rows.RemoveAt(row)
            Next
            For r As Integer = row To DataRows.Count - 1
                SyncRow(r)
            Next
        End Sub

        ''' <summary>The selected block of the grid (an empty array when nothing is selected).</summary>
        Public Function GetSelections() As FarPoint.Win.Spread.Model.CellRange()
            If Not Live() OrElse Grid.SelectedCells.Count = 0 Then Return New FarPoint.Win.Spread.Model.CellRange() {}
            Dim sel As List(Of DataGridViewCell) = Grid.SelectedCells.Cast(Of DataGridViewCell)().ToList()
            ' All selected cells merge into one bounding block, gaps included: cells (2,1) and
            ' (5,3) alone give CellRange(2, 1, 4, 3), whereas FarPoint Spread returns each
            ' selected range as its own entry.
            Dim r1 As Integer = sel.Min(Function(c) c.RowIndex), c1 As Integer = sel.Min(Function(c) c.ColumnIndex)
            Dim r2 As Integer = sel.Max(Function(c) c.RowIndex), c2 As Integer = sel.Max(Function(c) c.ColumnIndex)
            Return New FarPoint.Win.Spread.Model.CellRange() {New FarPoint.Win.Spread.Model.CellRange(r1, c1, r2 - r1 + 1, c2 - c1 + 1)}
        End Function

        ''' <summary>Writes the custom column and row header texts, then every row, each field wrapped in
        ''' cellDelimiter, fields separated by columnDelimiter and lines ended by rowDelimiter. Returns False
        ''' when the file cannot be written.</summary>
        Public Function SaveTextFile(ByVal fileName As String, ByVal unformatted As Boolean, ByVal includeHeaders As FarPoint.Win.Spread.Model.IncludeHeaders, ByVal rowDelimiter As String, ByVal columnDelimiter As String, ByVal cellDelimiter As String) As Boolean
            Dim colHeads As Boolean = (includeHeaders And FarPoint.Win.Spread.Model.IncludeHeaders.ColumnHeadersCustomOnly) <> 0 AndAlso HeaderRows.Any(Function(h) h.Cells.Values.Any(Function(d) d.Value IsNot Nothing))
            Dim rowHeads As Boolean = (includeHeaders And FarPoint.Win.Spread.Model.IncludeHeaders.RowHeadersCustomOnly) <> 0 AndAlso DataRows.Any(Function(d) d.Label IsNot Nothing)
            Dim text As New System.Text.StringBuilder
            Dim writeLine = Sub(header As Boolean, rows As List(Of RowData))
                                For r As Integer = 0 To rows.Count - 1
                                    Dim fields As New List(Of String)
                                    If rowHeads Then fields.Add(If(header, "", rows(r).Label))
                                    For c As Integer = 0 To Cols.Count - 1
                                        Dim v As Object = Cells.ValueAt(header, r, c)
                                        fields.Add(If(unformatted OrElse header, Convert.ToString(v), FormatText(v, TypeAt(r, c))))
                                    Next
                                    text.Append(String.Join(columnDelimiter, fields.Select(Function(f) cellDelimiter & f & cellDelimiter)) & rowDelimiter)
                                Next
                            End Sub
            If colHeads Then writeLine(True, HeaderRows)
            writeLine(False, DataRows)
            Try
                ' Shift_JIS, the code page of the Japanese Windows the forms were written for.
                File.WriteAllText(fileName, text.ToString(), System.Text.Encoding.GetEncoding("Shift_JIS"))
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            mInit += 1
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            mInit -= 1
            Rebuild()
        End Sub

        ' ---- the model ----

        Friend Function CellAt(ByVal header As Boolean, ByVal r As Integer, ByVal c As Integer, ByVal create As Boolean) As CellData
            Dim list As List(Of RowData) = If(header, HeaderRows, DataRows)
            If r < 0 OrElse r >= list.Count OrElse c < 0 OrElse c >= Cols.Count Then Return Nothing
            Dim d As CellData = Nothing
            If Not list(r).Cells.TryGetValue(c, d) AndAlso create Then
                d = New CellData
                list(r).Cells(c) = d
            End If
            Return d
        End Function

        Friend Function TypeAt(ByVal r As Integer, ByVal c As Integer) As ICellType
            If c < 0 OrElse c >= Cols.Count Then Return Nothing
            Dim d As CellData = CellAt(False, r, c, False)
            If d IsNot Nothing AndAlso d.CellType IsNot Nothing Then Return d.CellType
            Return Cols(c).CellType
        End Function

        Friend Function LockedAt(ByVal r As Integer, ByVal c As Integer) As Boolean
            If c < 0 OrElse c >= Cols.Count Then Return False
            Dim d As CellData = CellAt(False, r, c, False)
            If d IsNot Nothing AndAlso d.Locked.HasValue Then Return d.Locked.Value
            Return Cols(c).Locked
        End Function

        ''' <summary>The text a cell shows: numbers with the number type's decimals, everything else as is.</summary>
        Friend Shared Function FormatText(ByVal v As Object, ByVal ct As ICellType) As String
            Dim n As NumberCellType = TryCast(ct, NumberCellType)
            ' Date cells get no formatting here: a Date prints as Convert.ToString gives it, time
            ' included, while FarPoint Spread's date cell shows it in its DateTimeFormat.
            If n Is Nothing OrElse v Is Nothing OrElse TypeOf v Is Boolean OrElse Not IsNumeric(v) Then Return Convert.ToString(v)
            Dim places As String = If(n.DecimalPlaces > 0, "." & New String(If(n.FixedPoint, "0"c, "#"c), n.DecimalPlaces), "")
            ' DecimalSeparator is never read, so the current culture's separator is used, whereas
            ' FarPoint Spread's number cell shows the one it is given; e.g. 1234.5 with two fixed
            ' places and ShowSeparator gives "1,234.50" in an English culture.
            Return Math.Round(CDbl(v), Math.Max(0, n.DecimalPlaces)).ToString(If(n.ShowSeparator, "#,##0", "0") & places)
        End Function

        ''' <summary>The value a text entry gives: Nothing for "", a Double in number cells, a Date in date cells.</summary>
        Friend Shared Function ParseText(ByVal t As String, ByVal ct As ICellType) As Object
            If String.IsNullOrEmpty(t) Then Return Nothing
            Dim n As NumberCellType = TryCast(ct, NumberCellType)
            Dim x As Double
            If n IsNot Nothing AndAlso Double.TryParse(t, x) Then Return Math.Min(n.MaximumValue, Math.Max(n.MinimumValue, x))
            If TypeOf ct Is DateTimeCellType AndAlso IsDate(t) Then Return CDate(t)
            Return t
        End Function

        ' ---- the DataGridView that shows the sheet ----

        Private ReadOnly Property Grid As DataGridView
            Get
                Return mSpread.Grid
            End Get
        End Property

        Friend Sub Attach(ByVal spread As FpSpread)
            mSpread = spread
            Rebuild()
        End Sub

        Private Function Live() As Boolean
            Return mSpread IsNot Nothing AndAlso mSpread.ActiveSheet Is Me AndAlso mSpread.InitCount = 0 AndAlso mInit = 0
        End Function

        ''' <summary>Builds the grid's columns and rows from the sheet.</summary>
        Friend Sub Rebuild()
            If Not Live() Then Exit Sub
            Grid.Rows.Clear()
            Grid.Columns.Clear()
            For c As Integer = 0 To Cols.Count - 1
                Grid.Columns.Add(New DataGridViewTextBoxColumn With {.SortMode = DataGridViewColumnSortMode.NotSortable, .MinimumWidth = 2})
            Next
            For c As Integer = 0 To Cols.Count - 1
                SyncColumn(c)
                Grid.Columns(c).Frozen = c < mFrozen
            Next
            SyncHeaders()
            Grid.RowHeadersWidth = Math.Max(4, CInt(RowHeaderCols(0).Width))
            If Cols.Count = 0 Then Exit Sub
            Grid.RowCount = DataRows.Count
            For r As Integer = 0 To DataRows.Count - 1
                SyncRow(r)
            Next
        End Sub

        Friend Sub ColumnChanged(ByVal rowHeader As Boolean, ByVal c As Integer)
            If Not Live() Then Exit Sub
            If rowHeader Then
                Grid.RowHeadersWidth = Math.Max(4, CInt(RowHeaderCols(0).Width))
                Exit Sub
            End If
            SyncColumn(c)
            For r As Integer = 0 To Grid.RowCount - 1
                SyncCell(r, c)
            Next
        End Sub

        Private Sub SyncColumn(ByVal c As Integer)
            Dim d As ColData = Cols(c)
            Dim col As DataGridViewColumn = Grid.Columns(c)
            col.Width = Math.Max(2, CInt(d.Width))
            ' Zero width hides the column the same way Visible = False does; its values stay.
            col.Visible = d.Visible AndAlso d.Width > 0
            col.Resizable = If(d.Resizable, DataGridViewTriState.True, DataGridViewTriState.False)
            col.DefaultCellStyle.Alignment = If(d.HorizontalAlignment = CellHorizontalAlignment.Center, DataGridViewContentAlignment.MiddleCenter,
                If(d.HorizontalAlignment = CellHorizontalAlignment.Right, DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.MiddleLeft))
        End Sub

        ''' <summary>Column header texts: the header rows' cells one under another, cells under a span left out.</summary>
        Friend Sub SyncHeaders()
            If Not Live() Then Exit Sub
            For c As Integer = 0 To Grid.ColumnCount - 1
                Dim parts As New List(Of String)
                For r As Integer = 0 To HeaderRows.Count - 1
                    Dim row As RowData = HeaderRows(r), col As Integer = c
                    Dim covered As Boolean = Enumerable.Range(0, c).Any(Function(c0) row.Cells.ContainsKey(c0) AndAlso row.Cells(c0).ColumnSpan > col - c0)
                    Dim t As String = Convert.ToString(Cells.ValueAt(True, r, c))
                    If Not covered AndAlso t <> "" Then parts.Add(t)
                Next
                ' Header rows are joined by line feeds into one wrapped header text, and a column
                ' with no text gets an empty header, whereas FarPoint Spread draws each header row
                ' separately, merges spanned cells and shows letters by default.
                Grid.Columns(c).HeaderText = String.Join(vbLf, parts)
            Next
            Grid.ColumnHeadersHeight = Math.Max(4, CInt(HeaderRows.Sum(Function(h) h.Height)))
        End Sub

        Friend Sub SyncRow(ByVal r As Integer)
            If Not Live() OrElse r < 0 OrElse r >= Grid.RowCount Then Exit Sub
            Dim d As RowData = DataRows(r)
            Dim row As DataGridViewRow = Grid.Rows(r)
            row.MinimumHeight = 2
            row.Height = Math.Max(2, CInt(d.Height))
            row.Visible = d.Height > 0
            row.DefaultCellStyle.BackColor = d.BackColor
            row.HeaderCell.Value = If(d.Label, CStr(r + 1))
            For c As Integer = 0 To Grid.ColumnCount - 1
                SyncCell(r, c)
            Next
        End Sub

        ''' <summary>Shows one cell: a check box, combo, picture or text cell after its cell type, with its
        ''' value, lock and colour.</summary>
        Friend Sub SyncCell(ByVal r As Integer, ByVal c As Integer)
            If Not Live() OrElse r < 0 OrElse r >= Grid.RowCount OrElse c < 0 OrElse c >= Grid.ColumnCount Then Exit Sub
            Dim d As CellData = CellAt(False, r, c, False)
            Dim v As Object = If(d Is Nothing, Nothing, d.Value)
            Dim ct As ICellType = TypeAt(r, c)
            Dim want As Type = GetType(DataGridViewTextBoxCell)
            If TypeOf ct Is CheckBoxCellType Then want = GetType(DataGridViewCheckBoxCell)
            If TypeOf ct Is ComboBoxCellType Then want = GetType(DataGridViewComboBoxCell)
            If TypeOf ct Is ImageCellType Then want = GetType(DataGridViewImageCell)
            Dim cell As DataGridViewCell = Grid(c, r)
            mSyncing = True
            Try
                If cell.GetType() IsNot want Then
                    cell = CType(Activator.CreateInstance(want), DataGridViewCell)
                    Grid.Rows(r).Cells(c) = cell
                End If
                If TypeOf cell Is DataGridViewCheckBoxCell Then
                    cell.Value = IsChecked(v)
                ElseIf TypeOf cell Is DataGridViewComboBoxCell Then
                    Dim items As String() = If(CType(ct, ComboBoxCellType).Items, New String() {})
                    Dim combo As DataGridViewComboBoxCell = CType(cell, DataGridViewComboBoxCell)
                    combo.Items.Clear()
                    combo.Items.AddRange(items.Cast(Of Object)().ToArray())
                    combo.MaxDropDownItems = Math.Min(100, Math.Max(1, CType(ct, ComboBoxCellType).MaxDrop))
                    ' A value not among Items shows empty, and Editable is never read, so no free
                    ' text can be typed, unlike an editable FarPoint Spread combo.
                    cell.Value = If(items.Contains(Convert.ToString(v)), Convert.ToString(v), Nothing)
                ElseIf TypeOf cell Is DataGridViewImageCell Then
                    CType(cell, DataGridViewImageCell).ImageLayout = If(CType(ct, ImageCellType).Style = FarPoint.Win.RenderStyle.Stretch, DataGridViewImageCellLayout.Stretch, DataGridViewImageCellLayout.Normal)
                    cell.Style.NullValue = Nothing
                    cell.Value = TryCast(v, Image)
                Else
                    cell.Value = FormatText(v, ct)
                End If
                Dim locked As Boolean = LockedAt(r, c)
                cell.ReadOnly = locked
                Dim back As Color = If(d Is Nothing, Color.Empty, d.BackColor)
                If back.IsEmpty AndAlso locked Then back = mLockBackColor
                cell.Style.BackColor = back
            Finally
                mSyncing = False
            End Try
        End Sub

        Private Shared Function IsChecked(ByVal v As Object) As Boolean
            Try
                Return v IsNot Nothing AndAlso CBool(v)
            Catch ex As InvalidCastException
                Return False
            End Try
        End Function

        ''' <summary>Stores what the user entered in a cell. A check box keeps the kind of value it held:
        ''' True/False when it held a Boolean, else 1/0.</summary>
        Friend Sub CellEdited(ByVal r As Integer, ByVal c As Integer)
            If mSyncing OrElse Not Live() Then Exit Sub
            Dim d As CellData = CellAt(False, r, c, True)
            If d Is Nothing Then Exit Sub
            Dim ct As ICellType = TypeAt(r, c)
            Dim shown As Object = Grid(c, r).Value
            If TypeOf ct Is CheckBoxCellType Then
                Dim b As Boolean = IsChecked(shown)
                d.Value = If(TypeOf d.Value Is Boolean, CObj(b), CObj(If(b, 1, 0)))
            ElseIf TypeOf ct Is ComboBoxCellType Then
                d.Value = shown
                mSpread.RaiseComboSelChange()
            ElseIf Not TypeOf ct Is ImageCellType Then
                Dim v As Object = ParseText(Convert.ToString(shown), ct)
                ' A number cell refuses text that is not a number.
                If Not (TypeOf ct Is NumberCellType AndAlso TypeOf v Is String) Then d.Value = v
                SyncCell(r, c)
            End If
        End Sub

        Friend Sub CurrentCellMoved(ByVal at As Point)
            If at.Y >= 0 AndAlso Not mSyncing Then mActiveRow = at.Y
        End Sub
    End Class

    ''' <summary>One cell, or a block of cells when set through Cells(r1, c1, r2, c2).</summary>
    Public Class Cell
        Private ReadOnly mSheet As SheetView
        Private ReadOnly mHeader As Boolean
        Private ReadOnly mR1, mC1, mR2, mC2 As Integer

        Friend Sub New(ByVal sheet As SheetView, ByVal header As Boolean, ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer)
            mSheet = sheet : mHeader = header : mR1 = r1 : mC1 = c1 : mR2 = r2 : mC2 = c2
        End Sub

        Private Function First() As CellData
            Return If(mSheet.CellAt(mHeader, mR1, mC1, False), New CellData)
        End Function

        Private Sub Apply(ByVal setter As Action(Of CellData, Integer, Integer))
            For r As Integer = mR1 To mR2
                For c As Integer = mC1 To mC2
                    Dim d As CellData = mSheet.CellAt(mHeader, r, c, True)
                    If d Is Nothing Then Continue For
                    setter(d, r, c)
                    If mHeader Then mSheet.SyncHeaders() Else mSheet.SyncCell(r, c)
                Next
            Next
        End Sub

        Public Property Value As Object
            Get
                Return First().Value
            End Get
            Set(ByVal v As Object)
                Apply(Sub(d, r, c) d.Value = v)
            End Set
        End Property

        ''' <summary>The shown text; setting it stores the value the text gives (Nothing for "").</summary>
        Public Property Text As String
            Get
                Return SheetView.FormatText(First().Value, If(mHeader, Nothing, mSheet.TypeAt(mR1, mC1)))
            End Get
            Set(ByVal t As String)
                Apply(Sub(d, r, c) d.Value = SheetView.ParseText(t, If(mHeader, Nothing, mSheet.TypeAt(r, c))))
            End Set
        End Property

        Public Property Locked As Boolean
            Get
                Return mSheet.LockedAt(mR1, mC1)
            End Get
            Set(ByVal v As Boolean)
                Apply(Sub(d, r, c) d.Locked = v)
            End Set
        End Property

        Public Property CellType As ICellType
            Get
                Return mSheet.TypeAt(mR1, mC1)
            End Get
            Set(ByVal v As ICellType)
                Apply(Sub(d, r, c) d.CellType = v)
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return First().BackColor
            End Get
            Set(ByVal v As Color)
                Apply(Sub(d, r, c) d.BackColor = v)
            End Set
        End Property

        Public Property Border As FarPoint.Win.IBorder
            Get
                Return First().Border
            End Get
            Set(ByVal v As FarPoint.Win.IBorder)
                Apply(Sub(d, r, c) d.Border = v)
            End Set
        End Property

        ''' <summary>
        ''' ParseFormatInfo and ParseFormatString are only stored; ParseText ignores them, whereas
        ''' FarPoint Spread uses them to read text set into the cell.
        ''' </summary>
        Public Property ParseFormatInfo As IFormatProvider
            Get
                Return First().ParseFormatInfo
            End Get
            Set(ByVal v As IFormatProvider)
                Apply(Sub(d, r, c) d.ParseFormatInfo = v)
            End Set
        End Property

        Public Property ParseFormatString As String
            Get
                Return First().ParseFormatString
            End Get
            Set(ByVal v As String)
                Apply(Sub(d, r, c) d.ParseFormatString = v)
            End Set
        End Property

        ''' <summary>
        ''' Only SyncHeaders reads the span, to leave covered header texts out; data cells are never
        ''' merged in this grid, unlike FarPoint Spread.
        ''' </summary>
        Public Property ColumnSpan As Integer
            Get
                Return First().ColumnSpan
            End Get
            Set(ByVal v As Integer)
                Apply(Sub(d, r, c) d.ColumnSpan = v)
            End Set
        End Property
    End Class

    Public Class Cells
        Private ReadOnly mSheet As SheetView
        Private ReadOnly mHeader As Boolean

        Friend Sub New(ByVal sheet As SheetView, ByVal header As Boolean)
            mSheet = sheet : mHeader = header
        End Sub

        Friend Function ValueAt(ByVal header As Boolean, ByVal r As Integer, ByVal c As Integer) As Object
            Dim d As CellData = mSheet.CellAt(header, r, c, False)
            Return If(d Is Nothing, Nothing, d.Value)
        End Function

        Public Function [Get](ByVal row As Integer, ByVal column As Integer) As Cell
            Return New Cell(mSheet, mHeader, row, column, row, column)
        End Function

        Default Public ReadOnly Property Item(ByVal row As Integer, ByVal column As Integer) As Cell
            Get
                Return New Cell(mSheet, mHeader, row, column, row, column)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal row As Integer, ByVal column As Integer, ByVal row2 As Integer, ByVal column2 As Integer) As Cell
            Get
                Return New Cell(mSheet, mHeader, row, column, row2, column2)
            End Get
        End Property
    End Class

    ''' <summary>One column, or the columns index..index2 when set through Columns(index, index2).</summary>
    Public Class Column
        Private ReadOnly mCols As Columns
        Private ReadOnly mI1, mI2 As Integer

        Friend Sub New(ByVal cols As Columns, ByVal i1 As Integer, ByVal i2 As Integer)
            mCols = cols : mI1 = i1 : mI2 = i2
        End Sub

        Private Function First() As ColData
            Return If(mCols.Data(mI1), New ColData)
        End Function

        Private Sub Apply(ByVal setter As Action(Of ColData))
            For i As Integer = mI1 To mI2
                Dim d As ColData = mCols.Data(i)
                If d Is Nothing Then Continue For
                setter(d)
                mCols.Changed(i)
            Next
        End Sub

        Public Property CellType As ICellType
            Get
                Return First().CellType
            End Get
            Set(ByVal v As ICellType)
                Apply(Sub(d) d.CellType = v)
            End Set
        End Property

        ''' <summary>The text of the column's cell in the last column header row.</summary>
        Public Property Label As String
            Get
                Return Convert.ToString(mCols.Sheet.ColumnHeader.Cells(mCols.Sheet.ColumnHeader.RowCount - 1, mI1).Value)
            End Get
            Set(ByVal v As String)
                mCols.Sheet.ColumnHeader.Cells(mCols.Sheet.ColumnHeader.RowCount - 1, mI1, mCols.Sheet.ColumnHeader.RowCount - 1, mI2).Value = v
            End Set
        End Property

        Public Property Width As Single
            Get
                Return First().Width
            End Get
            Set(ByVal v As Single)
                Apply(Sub(d) d.Width = v)
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return First().Visible
            End Get
            Set(ByVal v As Boolean)
                Apply(Sub(d) d.Visible = v)
            End Set
        End Property

        Public Property Locked As Boolean
            Get
                Return First().Locked
            End Get
            Set(ByVal v As Boolean)
                Apply(Sub(d) d.Locked = v)
            End Set
        End Property

        Public Property Resizable As Boolean
            Get
                Return First().Resizable
            End Get
            Set(ByVal v As Boolean)
                Apply(Sub(d) d.Resizable = v)
            End Set
        End Property

        Public Property HorizontalAlignment As CellHorizontalAlignment
            Get
                Return First().HorizontalAlignment
            End Get
            Set(ByVal v As CellHorizontalAlignment)
                Apply(Sub(d) d.HorizontalAlignment = v)
            End Set
        End Property
    End Class

    Public Class Columns
        Friend ReadOnly Sheet As SheetView
        Private ReadOnly mRowHeader As Boolean
        Private ReadOnly mDefault As New ColData

        Friend Sub New(ByVal sheet As SheetView, ByVal rowHeader As Boolean)
            Me.Sheet = sheet : mRowHeader = rowHeader
        End Sub

        Friend Function Data(ByVal i As Integer) As ColData
            ' Columns.Default edits this private ColData, which no cell or grid column ever reads,
            ' whereas FarPoint Spread applies default column settings to every column without its
            ' own.
            If i = -1 Then Return mDefault
            Dim list As List(Of ColData) = If(mRowHeader, Sheet.RowHeaderCols, Sheet.Cols)
            Return If(i >= 0 AndAlso i < list.Count, list(i), Nothing)
        End Function

        Friend Sub Changed(ByVal i As Integer)
            If i >= 0 Then Sheet.ColumnChanged(mRowHeader, i)
        End Sub

        Public ReadOnly Property [Default] As Column
            Get
                Return New Column(Me, -1, -1)
            End Get
        End Property

        Public Function [Get](ByVal index As Integer) As Column
            Return New Column(Me, index, index)
        End Function

        Default Public ReadOnly Property Item(ByVal index As Integer) As Column
            Get
                Return New Column(Me, index, index)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer, ByVal index2 As Integer) As Column
            Get
                Return New Column(Me, index, index2)
            End Get
        End Property
    End Class

    Public Class Row
        Private ReadOnly mSheet As SheetView
        Private ReadOnly mHeader As Boolean

        Friend Sub New(ByVal sheet As SheetView, ByVal header As Boolean, ByVal index As Integer)
            mSheet = sheet : mHeader = header : Me.Index = index
        End Sub

        Public ReadOnly Property Index As Integer

        Private Function Data() As RowData
            Dim list As List(Of RowData) = If(mHeader, mSheet.HeaderRows, mSheet.DataRows)
            Return If(Index >= 0 AndAlso Index < list.Count, list(Index), Nothing)
        End Function

        Private Sub Apply(ByVal setter As Action(Of RowData))
            Dim d As RowData = Data()
            If d Is Nothing Then Exit Sub
            setter(d)
            If mHeader Then mSheet.SyncHeaders() Else mSheet.SyncRow(Index)
        End Sub

        Public Property BackColor As Color
            Get
                Return If(Data(), New RowData).BackColor
            End Get
            Set(ByVal v As Color)
                Apply(Sub(d) d.BackColor = v)
            End Set
        End Property

        ''' <summary>Row height; 0 hides the row.</summary>
        Public Property Height As Single
            Get
                Return If(Data(), New RowData).Height
            End Get
            Set(ByVal v As Single)
                Apply(Sub(d) d.Height = v)
            End Set
        End Property

        ''' <summary>The row header text (the row number when none is set).</summary>
        Public Property Label As String
            Get
                Return If(Data(), New RowData).Label
            End Get
            Set(ByVal v As String)
                Apply(Sub(d) d.Label = v)
            End Set
        End Property
    End Class

    Public Class Rows
        Private ReadOnly mSheet As SheetView
        Private ReadOnly mHeader As Boolean

        Friend Sub New(ByVal sheet As SheetView, ByVal header As Boolean)
            mSheet = sheet : mHeader = header
        End Sub

        Public Function [Get](ByVal index As Integer) As Row
            Return New Row(mSheet, mHeader, index)
        End Function

        Default Public ReadOnly Property Item(ByVal index As Integer) As Row
            Get
                Return New Row(mSheet, mHeader, index)
            End Get
        End Property
    End Class

    Public Class ColumnHeader
        Private ReadOnly mSheet As SheetView

        Friend Sub New(ByVal sheet As SheetView)
            mSheet = sheet
            Cells = New Cells(sheet, True)
            Rows = New Rows(sheet, True)
        End Sub

        Public ReadOnly Property Cells As Cells
        Public ReadOnly Property Rows As Rows

        Public Property RowCount As Integer
            Get
                Return mSheet.HeaderRows.Count
            End Get
            Set(ByVal value As Integer)
                If value < mSheet.HeaderRows.Count Then mSheet.HeaderRows.RemoveRange(value, mSheet.HeaderRows.Count - value)
                While mSheet.HeaderRows.Count < value
                    mSheet.HeaderRows.Add(New RowData)
                End While
                mSheet.SyncHeaders()
            End Set
        End Property
    End Class

    ''' <summary>The row header: its column (width) and the sheet's rows (their labels).</summary>
    Public Class RowHeader
        Friend Sub New(ByVal sheet As SheetView)
            Columns = New Columns(sheet, True)
            Rows = sheet.Rows
        End Sub

        Public ReadOnly Property Columns As Columns
        Public ReadOnly Property Rows As Rows
    End Class
End Namespace
