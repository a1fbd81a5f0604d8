''' <summary>
''' Helpers that measure text in bytes of the system default encoding, where one character may take
''' two bytes. HLeft fits a string to a byte width, LenB returns that width, and CurrenceNum and
''' MFormat strip and add thousands commas.
''' </summary>
Module ModString
    Public Function HLeft(ByVal myString As String, ByVal intLen As Integer, Optional ByVal bLastTrim As Boolean = False) As String
        Dim nsLen, j As Integer

        nsLen = 1
        j = 0

        HLeft = ""
        ' Past the end of the input it pads with spaces, and a two-byte character counts as two
        ' columns. Example: "AB" plus two double-byte characters at width 5 takes all four
        ' characters, which is 6 bytes.
        Do While (nsLen <= intLen)

            j = j + 1

            If (Mid$(myString, j, 1) = vbNullString) Then

                nsLen = nsLen + 1
                HLeft = HLeft & " "
            Else
                Dim c As String

                c = Mid$(myString, j, 1)

                If (System.Text.Encoding.Default.GetByteCount(c) = 1) Then
                    nsLen = nsLen + 1
                Else
                    nsLen = nsLen + 2
                End If
                HLeft = HLeft & c
            End If
        Loop

        ' That one-column overshoot is undone by replacing the last character with a space, which
        ' gives 5 bytes in the example above.
        If (System.Text.Encoding.Default.GetByteCount(HLeft) > intLen) Then

            HLeft = Left(HLeft, Len(HLeft) - 1) & " "

        End If
    End Function

    '한글 문자열을 처리하는 LenB()
    Public Function LenB(ByVal str As String) As Integer
        Dim byteLen As System.Int32
        Dim bytestr() As Byte

        ' 한글을 처리하는 바이트 카운트 로직
        ' 실제 데이터 길이와 바이트 데이터 길이가 틀릴수 있음.
        bytestr = System.Text.Encoding.Default.GetBytes(str)
        byteLen = bytestr.Length
        Return byteLen

    End Function

    ' 통화 입력 문자열에서 콤마를 삭제함
    Public Function CurrenceNum(ByVal svalue As String) As String
        CurrenceNum = ""

        CurrenceNum = RTrim(Replace(svalue, ",", ""))

    End Function

    ' 금액 문자열에 천 단위 콤마를 넣음
    Public Function MFormat(ByVal strText As String) As String
        Dim NextChar As UInteger
        Dim strSign As Boolean
        NextChar = &H3

        strSign = False

        ' 음수이면 "-"를 빼고 표시해 둠
        If Val(strText) < 0 Then
            strText = RTrim(Replace(strText, "-", ""))
            strSign = True
        End If

        MFormat = StrReverse(strText)

        Rem 문자열4번째마다Comma입력
        While NextChar < MFormat.Length
            MFormat = MFormat.Insert(NextChar, ",")
            NextChar = NextChar + &H4
        End While

        'Rem -값이면 "-"입력문자열앞에추가
        If strSign = True Then
            MFormat = StrReverse(MFormat).Insert(0, "-")
        Else
            MFormat = StrReverse(MFormat)
        End If

    End Function
End Module
