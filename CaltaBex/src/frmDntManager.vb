' Declares part of a Windows Forms form class: the designer's control fields, plus a few private
' fields the rest of the class can share. The controls are Friend WithEvents fields, so other code
' in the class can bind to their events with Handles clauses, and other classes in the same
' assembly can reach them. There is no logic here.
Imports DalvaTec.DB
Imports DntFileLib.type
Imports System.ComponentModel
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDntManager
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each WithEvents field starts as Nothing. When a control is assigned to it, any Handles
    ''' bindings move to that new instance.
    ''' </summary>
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlsDataConvine As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblRepID As System.Windows.Forms.Label
    Friend WithEvents lblTableName As System.Windows.Forms.Label
    Friend WithEvents lblAtNo As System.Windows.Forms.Label
    Friend WithEvents lblRepName As System.Windows.Forms.Label
    Friend WithEvents lblRepCode As System.Windows.Forms.Label
    ''' <summary>
    ''' A CheckedListBox tracks each item's checked state separately from its selection.
    ''' </summary>
    Friend WithEvents clstKeyColumn As System.Windows.Forms.CheckedListBox
    Friend WithEvents cmdSimpleFind As System.Windows.Forms.Button
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents mnuFileBackupFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuFileBackupFolder As System.Windows.Forms.ToolStripMenuItem

#Region "変数"
    ''' <summary>
    ''' Dim at class level makes these Private fields. Both images start as Nothing.
    ''' </summary>
    Dim mimgTiff As Image
    Dim mimgJpg As Image

    ''' <summary>
    ''' Long is a signed 64-bit integer. Both ratio fields start at 0 until they are assigned.
    ''' </summary>
    Dim mlngTiffRatio As Long
    Dim mlngJpgRatio As Long

    'CSVデータをマウスソート用
    Private mobjlistViewItemSorter1 As ListViewItemComparer
    ''' <summary>
    ''' Each comparer field starts as Nothing, so it must be created before use.
    ''' </summary>
    Private mobjlistViewItemSorter2 As ListViewItemComparer
    Private mobjlistViewItemSorter3 As ListViewItemComparer
    Private mobjlistViewItemSorter4 As ListViewItemComparer
    Private mobjlistViewItemSorter5 As ListViewItemComparer
    Private mobjlistViewItemSorter6 As ListViewItemComparer

#End Region

End Class
