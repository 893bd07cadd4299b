' Stand-in for the FarPoint Spread grid control (not the vendor's library): border, model and cell type classes
' the CaltaBex forms use, with only the members they call.
Imports System.Drawing
Imports System.Windows.Forms

Namespace FarPoint.Win
    Public Enum ButtonAlign
        Left = 0
        Right = 1
    End Enum

    Public Enum RenderStyle
        Normal = 0
        Stretch = 1
    End Enum

    Public Interface IBorder
    End Interface

    ''' <summary>A line drawn around a cell; a thickness of 0 draws nothing.</summary>
    Public Class LineBorder
        Implements IBorder
        Friend ReadOnly Color As Color
        Friend ReadOnly Thickness As Integer

        Public Sub New(ByVal color As Color, ByVal thickness As Integer)
            Me.Color = color
            Me.Thickness = thickness
        End Sub
    End Class
End Namespace

Namespace FarPoint.Win.Spread.Model
    Public Enum ReferenceStyle
        A1 = 0
        R1C1 = 1
    End Enum

    <Flags> Public Enum IncludeHeaders
        None = 0
        ColumnHeadersCustomOnly = 1
        RowHeadersCustomOnly = 2
        BothCustomOnly = 3
    End Enum

    ''' <summary>A block of cells: first row and column and the number of rows and columns.</summary>
    Public Class CellRange
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
        Public ReadOnly Property RowCount As Integer
        Public ReadOnly Property ColumnCount As Integer

        Public Sub New(ByVal row As Integer, ByVal column As Integer, ByVal rowCount As Integer, ByVal columnCount As Integer)
            Me.Row = row
            Me.Column = column
            Me.RowCount = rowCount
            Me.ColumnCount = columnCount
        End Sub
    End Class
End Namespace

Namespace FarPoint.Win.Spread.CellType
    Public Interface ICellType
    End Interface

    Public MustInherit Class BaseCellType
        Implements ICellType

        ''' <summary>The class name alone: frmConvData compares it with "ImageCellType".</summary>
        Public Overrides Function ToString() As String
            Return Me.GetType().Name
        End Function
    End Class

    Public Class TextCellType
        Inherits BaseCellType
        Public Property StringTrim As StringTrimming
        Public Property WordWrap As Boolean
        Public Property Multiline As Boolean
        Public Property ScrollBars As ScrollBars
    End Class

    ''' <summary>Numbers shown with DecimalPlaces decimals (padded with zeros when FixedPoint); entries are kept
    ''' between MinimumValue and MaximumValue.</summary>
    Public Class NumberCellType
        Inherits BaseCellType
        Public Property DecimalPlaces As Integer = 2
        Public Property MaximumValue As Double = 99999999999999.0
        Public Property MinimumValue As Double = -99999999999999.0
        Public Property ShowSeparator As Boolean
        Public Property FixedPoint As Boolean = True
        Public Property DecimalSeparator As String = "."
    End Class

    ''' <summary>A drop-down list; the cell holds the text of the chosen item.</summary>
    Public Class ComboBoxCellType
        Inherits BaseCellType
        Public Property Items As String() = New String() {}
        Public Property Editable As Boolean
        Public Property MaxDrop As Integer = 8
        Public Property ButtonAlign As FarPoint.Win.ButtonAlign = FarPoint.Win.ButtonAlign.Right
    End Class

    ''' <summary>A check box; the cell keeps whatever is written (True/False or 1/0).</summary>
    Public Class CheckBoxCellType
        Inherits BaseCellType
    End Class

    Public Enum DateTimeFormat
        ShortDate = 0
        UserDefined = 4
    End Enum

    Public Class DateTimeCellType
        Inherits BaseCellType
        Public Property DateTimeFormat As DateTimeFormat
    End Class

    ''' <summary>Shows the Image held as the cell's value.</summary>
    Public Class ImageCellType
        Inherits BaseCellType
        Public Property Style As FarPoint.Win.RenderStyle
    End Class
End Namespace
