''' <summary>
''' ページに貼り付ける写真1枚（clsImgDatasの要素）
''' </summary>
''' <remarks>DLeft, DTop, DWidth, DHeight は fnDrawJpeg が計算する描画位置（ピクセル）。</remarks>
Public Class clsImgData
    Public key As String
    Public IndexNo As Integer
    Public ImageFileName As String
    Public ImageJpeg As System.Drawing.Image
    Public DLeft As Integer
    Public DTop As Integer
    Public DWidth As Integer
    Public DHeight As Integer
End Class
