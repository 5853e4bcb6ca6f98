''' <summary>
''' 文字コード判定
''' </summary>
Module modJUDG

    ''' <summary>
    ''' バイト列の文字コードを判定する
    ''' </summary>
    ''' <param name="bytes">判定するデータ</param>
    ''' <param name="asciiAsSjis">True:ASCII文字だけのデータを"SJIS"とする  False:"ASCII"とする</param>
    ''' <returns>"SJIS","JIS","EUC","UNICODE","UTF7","UTF8"(ASCIIのみは"ASCII"または"SJIS")</returns>
    Public Function JudgeCode(ByVal bytes As Byte(), ByVal asciiAsSjis As Boolean) As String
        Dim len As Integer = bytes.Length
        'BOM
        If len >= 2 AndAlso ((bytes(0) = &HFF And bytes(1) = &HFE) Or (bytes(0) = &HFE And bytes(1) = &HFF)) Then Return "UNICODE"
        If len >= 3 AndAlso bytes(0) = &HEF And bytes(1) = &HBB And bytes(2) = &HBF Then Return "UTF8"

        'ESCシーケンス、NUL、8bit文字の有無
        Dim zeros As Integer = 0
        Dim highs As Integer = 0
        Dim esc As Boolean = False
        For i As Integer = 0 To len - 1
            If bytes(i) = 0 Then zeros += 1
            If bytes(i) >= &H80 Then highs += 1
            ' ESC followed by "$" or "(" is counted only when two more bytes follow it.
            If bytes(i) = &H1B AndAlso i + 2 < len AndAlso (bytes(i + 1) = &H24 Or bytes(i + 1) = &H28) Then esc = True
        Next
        ' NUL bytes making up at least a quarter of the data mean "UNICODE"; for example, 2 NULs
        ' in 8 bytes. Empty input skips this and is reported as ASCII or SJIS below.
        If zeros * 4 >= len And len > 0 Then Return "UNICODE"
        If highs = 0 Then
            If esc Then Return "JIS"
            ' Data with only 7-bit bytes and no escape is "UTF7" only when the text "utf-7"
            ' appears in it, in any case.
            If System.Text.Encoding.ASCII.GetString(bytes).ToLower.IndexOf("utf-7") >= 0 Then Return "UTF7"
            If asciiAsSjis Then Return "SJIS"
            Return "ASCII"
        End If

        '各コードとして正しい2バイト以上の文字のバイト数を数える
        Dim sjis As Integer = 0
        Dim euc As Integer = 0
        Dim utf8 As Integer = 0
        Dim b1, b2, b3 As Integer
        For i As Integer = 0 To len - 2
            b1 = bytes(i) : b2 = bytes(i + 1)
            If ((b1 >= &H81 And b1 <= &H9F) Or (b1 >= &HE0 And b1 <= &HFC)) And _
               ((b2 >= &H40 And b2 <= &H7E) Or (b2 >= &H80 And b2 <= &HFC)) Then
                ' Increasing i inside the loop makes the next pass skip the trail byte, so
                ' overlapping pairs are not counted twice. The EUC and UTF-8 loops below count the
                ' same way.
                sjis += 2 : i += 1
            End If
        Next
        For i As Integer = 0 To len - 2
            b1 = bytes(i) : b2 = bytes(i + 1)
            If ((b1 >= &HA1 And b1 <= &HFE) Or b1 = &H8E) And (b2 >= &HA1 And b2 <= &HFE) Then
                euc += 2 : i += 1
            End If
        Next
        For i As Integer = 0 To len - 2
            b1 = bytes(i) : b2 = bytes(i + 1)
            If b1 >= &HC0 And b1 <= &HDF And b2 >= &H80 And b2 <= &HBF Then
                utf8 += 2 : i += 1
            ElseIf i + 2 < len AndAlso b1 >= &HE0 And b1 <= &HEF Then
                b3 = bytes(i + 2)
                If b2 >= &H80 And b2 <= &HBF And b3 >= &H80 And b3 <= &HBF Then
                    utf8 += 3 : i += 2
                End If
            End If
        Next
        ' UTF-8 wins ties, and EUC must beat SJIS strictly. For example, E3 81 82 scores sjis 2
        ' (E3 81), euc 0 and utf8 3, so the result is "UTF8".
        If utf8 >= sjis And utf8 >= euc Then Return "UTF8"
        If euc > sjis Then Return "EUC"
        Return "SJIS"
    End Function

End Module
