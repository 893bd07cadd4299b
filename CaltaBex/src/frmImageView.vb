Option Strict Off
Option Explicit On
''' <summary>
''' Shows one image file (frmConvData opens it on a double-click of an image cell).
''' </summary>
Public Class frmImageView

    Private mstrImgFileName As String = ""

    Public Property ImgFileName() As String
        Get
            ImgFileName = mstrImgFileName
        End Get
        Set(ByVal Value As String)
            mstrImgFileName = Value
        End Set
    End Property

    Private Sub frmImageView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Read through a copy, so the file is not held open while it is shown.
            Me.Text = IO.Path.GetFileName(mstrImgFileName)
            Using objStream As New IO.MemoryStream(IO.File.ReadAllBytes(mstrImgFileName))
                PictureBox1.Image = New Bitmap(Image.FromStream(objStream))
            End Using
        Catch ex As Exception
            gobjLogging.ErrLog(-1, "ERR", "frmImageView.Load[" & mstrImgFileName & "][" & ex.Message & "]", Nothing)
        End Try
    End Sub

End Class
