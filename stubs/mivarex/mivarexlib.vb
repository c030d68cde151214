''-----------------------------------------------------------
'' Stand-in for the maker's library mivarex (module mivarexlib):
'' only the helpers that frmMain calls, written from their callers.
''-----------------------------------------------------------

Public Module mivarexlib

    '目盛の種類（My.Settings.intScaleType に保存）
    Public Enum _ScaleType
        even = 0
        linear = 1
        exp = 2
    End Enum

    '値を空白で桁揃え（leftAlign = True: 左詰め、False: 右詰め）。幅を超える文字列はそのまま
    Public Function fstrWithSpace(ByVal value As Object, ByVal width As Integer, ByVal leftAlign As Boolean) As String
        Dim strValue As String = CStr(value)
        If leftAlign Then
            Return strValue.PadRight(width)
        End If
        Return strValue.PadLeft(width)
    End Function

    '区切り文字を置換（compress = True: 連続する区切りは一つにまとめる）
    Public Function fstrReplaceSplitChar(ByVal text As String, ByVal splitChars() As String, ByVal replacement As String, ByVal compress As Boolean) As String
        Dim strResult As String = text
        For Each strSplit As String In splitChars
            strResult = strResult.Replace(strSplit, replacement)
        Next
        If compress AndAlso replacement <> "" Then
            Do While strResult.Contains(replacement & replacement)
                strResult = strResult.Replace(replacement & replacement, replacement)
            Loop
        End If
        Return strResult
    End Function

    '先頭の桁の位（10のべき乗）: 35 → 1, 0.05 → -2, 0 → 0
    Public Function fintGetPlaceNumber(ByVal x As Double) As Integer
        If x = 0 Then
            Return 0
        End If
        Return CInt(Math.Floor(Math.Log10(Math.Abs(x))))
    End Function

    '四捨五入（digits: 小数点以下の桁数、負の値は整数部の桁）
    Public Function fdblRound4D5U(ByVal x As Double, ByVal digits As Integer) As Double
        Dim dblPower As Double = Math.Pow(10, digits)
        Return Math.Round(x * dblPower, MidpointRounding.AwayFromZero) / dblPower
    End Function

    '剰余（許容誤差以内で 0 または ±y に近い余りは 0 とする）
    Public Function fdblMod(ByVal x As Double, ByVal y As Double, ByVal tolerance As Double) As Double
        Dim dblMod As Double = x Mod y
        If Math.Abs(dblMod) <= tolerance OrElse Math.Abs(Math.Abs(dblMod) - Math.Abs(y)) <= tolerance Then
            Return 0
        End If
        Return dblMod
    End Function

    '入れ替え
    Public Sub SWAP(ByRef a As Object, ByRef b As Object)
        Dim objTemp As Object = a
        a = b
        b = objTemp
    End Sub

End Module
