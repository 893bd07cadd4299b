Option Strict Off
Option Explicit On
''' <summary>
''' Template PDF preview (frmDntManager). The PDF is handed to the system's PDF viewer, as
''' frmTableSet's PDF button does; the dialog closes once the viewer is started.
''' </summary>
Public Class frmPdfView
    Inherits System.Windows.Forms.Form

    Private mstrPdfFileName As String = ""

    Public Property PdfFileName() As String
        Get
            PdfFileName = mstrPdfFileName
        End Get
        Set(ByVal Value As String)
            mstrPdfFileName = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        Me.Text = "PDFプレビュー"
        Me.ClientSize = New System.Drawing.Size(240, 40)
        Me.StartPosition = FormStartPosition.CenterParent
    End Sub

    Private Sub frmPdfView_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Process.Start(fnShellOpenInfo(mstrPdfFileName))
        Catch ex As Exception
            MessageBox.Show("起動に失敗しました。" & vbCrLf & ex.Message, "PDFプレビュー", MessageBoxButtons.OK)
        End Try
        Me.Close()
    End Sub

End Class
