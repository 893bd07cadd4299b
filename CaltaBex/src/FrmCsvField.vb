' Dialog that lets the user pick one CSV column, shown as "index:header", from a collection of
' column objects, and hands back its index and header text. The caller assigns CsvFields and
' FIndexNo before showing it. Load fills the combo box and preselects the matching index. OK
' parses the chosen entry back into FIndexNo and CsvField. Hide is used so the caller can still
' read those properties afterwards.
Option Strict On

Imports DalvaTec

Public Class frmCsvField
    Dim mlngCSVAtID As Long
    Dim mstrCsvField As String
    Dim mobjCsvFields As clsCsvFields
    Dim mintFIndexNo As Integer

    Public Property FIndexNo() As Integer
        Get
            FIndexNo = mintFIndexNo
        End Get
        Set(value As Integer)
            mintFIndexNo = value
        End Set
    End Property

    Public Property CsvFields() As clsCsvFields
        Get
            ' Created on first read, so the getter never returns Nothing.
            If mobjCsvFields Is Nothing Then mobjCsvFields = New clsCsvFields
            CsvFields = mobjCsvFields
        End Get
        Set(ByVal Value As clsCsvFields)
            mobjCsvFields = Value
        End Set
    End Property

    Public Property CsvAtID() As Long

        Get
            CsvAtID = mlngCSVAtID
        End Get
        Set(ByVal Value As Long)
            mlngCSVAtID = Value
        End Set
    End Property

    Public Property CsvField() As String

        Get
            CsvField = mstrCsvField
        End Get
        Set(ByVal Value As String)
            mstrCsvField = Value
        End Set
    End Property

    ''' <summary>
    ''' Splits at the first colon only and parses the leading number with Val. For example, "3:
    ''' Amount " gives 3 and "Amount". Text without a colon, or starting with one, gives 0 and an
    ''' empty name.
    ''' </summary>
    Private Function fnSplitCsvField(ByVal strTxt As String, ByRef strFieldName As String) As Integer
        Dim intFIndexNo As Integer
        Dim strArray() As String

        intFIndexNo = 0
        If (strTxt.IndexOf(":") > 0) Then
            strArray = Split(strTxt, ":", 2)
            intFIndexNo = CInt(Val(strArray(0)))
            strFieldName = Trim(strArray(1))
        Else
            intFIndexNo = 0
            strFieldName = ""
        End If
        Return intFIndexNo
    End Function

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If cboCsv.Text.Length > 0 Then
            mstrCsvField = cboCsv.Text
            ' The same field is passed as input and as ByRef output, so afterwards it holds only
            ' the header part.
            mintFIndexNo = fnSplitCsvField(mstrCsvField, mstrCsvField)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            ' Choosing the blank entry counts as Cancel.
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
        Me.Hide()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub frmCsvField_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim obj As clsCsvField
        Dim strText As String
        Dim strSelectedItem As String

        strText = ""
        strSelectedItem = ""
        cboCsv.Items.Clear()
        ' The blank first entry means no column, and it also stays selected when no index matches.
        cboCsv.Items.Add("")
        For Each obj In mobjCsvFields
            strText = obj.FIndexNo & ":" & obj.ColHeader
            cboCsv.Items.Add(strText)
            ' If several columns share an index, the last one listed is preselected.
            If obj.FIndexNo = mintFIndexNo Then
                strSelectedItem = strText
            End If
        Next

        cboCsv.Text = strSelectedItem

    End Sub
End Class
