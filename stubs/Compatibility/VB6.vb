' スタンドイン: Microsoft.VisualBasic.Compatibility（VB6 互換ライブラリ）の代わり。使うのは VB6.Format だけ。
' "Imports Microsoft.VisualBasic.Compatibility"、"Imports VB6 = ...Compatibility.VB6"、"Imports Compatibility = ..." のどれからでも VB6.Format で届く。
Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace Global.Microsoft.VisualBasic.Compatibility.VB6

    Friend Module modVB6Format

        ' VB6 の Format：書式なしはそのままの文字列、Null は ""。日付の書式は大文字小文字を問わず、
        ' mm は h の後か s の前なら分、ほかは月（"yyyy/mm/dd" は年/月/日）。数値の書式は VB の Format と同じ。
        Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "") As String
            If Expression Is Nothing OrElse IsDBNull(Expression) Then Return ""
            If Style = "" Then Return CStr(Expression)
            If Not (TypeOf Expression Is Date OrElse (TypeOf Expression Is String AndAlso IsDate(Expression))) Then Return Strings.Format(Expression, Style)
            ' Only y, m, d, h, n and s become date parts in this stub, whereas VB6.Format also
            ' expands q, w and named styles like "Short Date".
            Dim strNet As String = Regex.Replace(Style.ToLowerInvariant(), "yyyy|yy|mm|m|dd|d|hh|h|nn|n|ss|s|[^ymdhns]+",
                Function(m As Match)
                    Select Case m.Value(0)
                        Case "y"c, "d"c, "s"c : Return m.Value
                        Case "h"c : Return m.Value.ToUpperInvariant()
                        Case "n"c : Return m.Value.Replace("n", "m")
                        Case "m"c
                            Dim strBefore As String = Regex.Replace(Style.Substring(0, m.Index).ToLowerInvariant(), "[^ymdhns]", "")
                            Dim strAfter As String = Regex.Replace(Style.Substring(m.Index + m.Length).ToLowerInvariant(), "[^ymdhns]", "")
                            Return If(strBefore.EndsWith("h") OrElse strAfter.StartsWith("s"), m.Value, m.Value.ToUpperInvariant())
                        Case Else : Return "'" & m.Value & "'"
                    End Select
                End Function)
            Return CDate(Expression).ToString(strNet, CultureInfo.InvariantCulture)
        End Function

    End Module

End Namespace
