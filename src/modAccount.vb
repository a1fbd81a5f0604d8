' Splits a line amount into a supply amount and a tax amount. GetCalcVat rounds quantity times
' price and gets a tax type from GetVATType, which reads taxmode from the product_m and customer
' tables through modDBFunc. It then applies the matching split, rounding with RoundArith.
' RoundRaiseArith and RoundDownArith scale by 10 ^ Factor in the same way as RoundArith.
Imports System.Data.SqlServerCe
Imports TORLAREX.modDBFunc
Imports TORLAREX.modMain

Module modAccount


    Public Sub GetCalcVat(ByVal cCode As String, ByVal pCode As String, ByVal qnt As Double, _
            ByVal Price As Double, ByRef OutGong As Double, ByRef OutVAT As Double)
        Dim nSum As Double

        Try
            nSum = RoundArith(qnt * Price, g_iWonDecNum)

            ' For quantity 3 at price 110 the total is 330: type 0 gives 330 and 0, type 1 gives
            ' 300 and 30, and type 2 gives 330 and 33. A type outside 0 to 2 leaves both ByRef
            ' outputs as the caller passed them.
            Select Case GetVATType(cCode, pCode)
                Case 0
                    OutGong = nSum
                    OutVAT = 0
                    Exit Sub
                Case 1
                    '세금계산서일 경우 부가세없음.
                    OutGong = RoundArith(nSum / 1.1, 0)
                    ' Taking the tax as the remainder keeps supply plus tax equal to the rounded
                    ' total.
                    OutVAT = nSum - OutGong
                    Exit Sub
                Case 2
                    OutGong = nSum
                    OutVAT = RoundArith(nSum * 0.1, 0)
                    Exit Sub
            End Select
        Catch ex As Exception

        End Try
    End Sub

    '지정한 소숫점 이하 자리에서 반올림
    Public Function RoundArith(ByVal x As Double, _
        Optional ByVal Factor As Double = 0) As Double

        Dim f As Double

        If Factor = 0 Then      '파라메타가 생략되면 소숫점 이하가 정수 
            f = 1               '                       지정한 경우 
        Else                    '                  해당자리에서 반올림 
            f = 10 ^ Factor
        End If

        ' Fix truncates toward zero, so adding 0.5, or subtracting it for negatives, rounds half
        ' away from zero: 2.345 with Factor 2 scales to 234.5, becomes 235 and returns 2.35, and
        ' -2.345 returns -2.35.
        If x < 0 Then
            RoundArith = Fix(Val(x * f - 0.5)) / f
        Else
            RoundArith = Fix(Val(x * f + 0.5)) / f
        End If
    End Function

    '지정한 소숫점 이하 자리에서 동급에서 가장 큰값을 취함
    Public Function RoundRaiseArith(ByVal x As Double, _
        Optional ByVal Factor As Double = 0) As Double

        Dim f As Double

        If Factor = 0 Then      '파라메타가 생략되면 소숫점 이하가 정수 
            f = 1               '                       지정한 경우 
        Else                    '                  해당자리에서 반올림 
            f = 10 ^ Factor
        End If

        ' Adding 0.9 before truncation lifts any scaled fraction of 0.1 or more to the next whole
        ' number away from zero: 2.31 with Factor 1 scales to 23.1, becomes 24 and returns 2.4.
        If x < 0 Then
            RoundRaiseArith = Fix(Val(x * f - 0.9)) / f
        Else
            RoundRaiseArith = Fix(Val(x * f + 0.9)) / f
        End If
    End Function

    '지정한 소숫점 이하 자리에서 절사
    Public Function RoundDownArith(ByVal x As Double, _
        Optional ByVal Factor As Double = 0) As Double

        Dim f As Double

        If Factor = 0 Then      '파라메타가 생략되면 소숫점 이하가 정수 
            f = 1               '                       지정한 경우 
        Else                    '                  해당자리에서 절사 
            f = 10 ^ Factor
        End If

        ' Fix drops the scaled fraction toward zero for either sign: -2.37 with Factor 1 gives
        ' -23.7, then -23, then -2.3.
        If x < 0 Then
            RoundDownArith = Fix(Val(x * f)) / f
        Else
            RoundDownArith = Fix(Val(x * f)) / f
        End If
    End Function

    '0:에누리없음, 1:세금계산서 포함, 2: 면세사업자
    Public Function GetVATType(ByVal CCode As String, ByVal pcode As String) As Integer

        Dim sdr As SqlCeDataReader = Nothing
        Dim sSql As String

        ' This default 0 is returned when the product's taxmode is "0" or when the customer lookup
        ' fails.
        GetVATType = 0

        Try
            '세율면세 점검
            If pcode <> "000000" Then
                sSql = "SELECT taxmode FROM product_m WHERE code = '" & CnvSQL(pcode) & "'"
                GetSqlReader(sSql, sdr)
                If sdr IsNot Nothing Then
                    sdr.Read()
                    If CStr(sdr("taxmode").ToString) = "0" Then
                        Exit Function
                    End If
                End If
            End If

        Catch ex As Exception

        Finally
            ' The product reader is closed before the same variable is reused for the customer
            ' query.
            If sdr IsNot Nothing Then sdr.Close()
        End Try

        Try
            sSql = "SELECT taxmode FROM customer WHERE code = '" & CnvSQL(CCode) & "'"
            GetSqlReader(sSql, sdr)
            If sdr IsNot Nothing Then
                sdr.Read()
                GetVATType = sdr("taxmode")
                sdr.Close()
            End If
        Catch ex As Exception

        Finally
            If sdr IsNot Nothing Then sdr.Close()
        End Try
    End Function


End Module
