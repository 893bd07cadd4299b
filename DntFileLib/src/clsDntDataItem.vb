''' <summary>
''' ペンデータの1点
''' </summary>
''' <remarks>
''' PenColor 0 はストロークの区切り（直前の点でストロークが終わる）。1:黒、2:青、3:赤、4:オレンジ。
''' PenX, PenY は回転を済ませた正立の座標（ドット、2000dpi）。
''' </remarks>
Public Class clsDntDataItem
    Public PenColor As Integer
    Public PenX As Integer
    Public PenY As Integer
End Class
