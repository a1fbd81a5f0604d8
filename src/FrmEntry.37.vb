' Prints a payment receipt for the customer in txtCcode on the device's receipt printer. It reads
' the supplier's details and the receiving customer's details from the local SQL Server Compact
' database, then prints the heading sections and one line per payment row of DGReceive, followed
' by a total. After that it can print a balance section, a memo and a signature block. One reader
' variable is reused for every query and closed after each one. PrinterOpen is called in the first
' PrinterControl block and PrinterClose only in the last, so every block in between must stay in
' that order; the last block waits for the print to finish and checks its result code.
Option Strict Off
Option Explicit On

Imports PrinterDLL_Net.M3PrinterDll                 'M3 Dll Option strict off

Imports M3PosDllNet.M3PosDll                        'M3 Dll Option strict off
Imports System.Data.SqlServerCe

Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

    '20181005 프린트 데이터 칼럼 12->16 자리 변경

    '20200204 영수증제목 옵션추가불편 개선 작접
    Private Sub STM7100_Rec()
        ' Holds the result code of PrinterWaitComplete, which is compared against 999, 1017 and
        ' 1018 at the end.
        Dim nPrint As Integer
        ' Added to 2000 for every PrinterSetBold call, so the bold option gives 2002 and otherwise
        ' 2000.
        Dim srt As Long

        Dim m As Double '전미수액
        Dim gm As Double
        Dim gm2 As Double '이전 입금액

        ' g and h hold the current row's payment and discount, and k is the running sum of
        ' discounts. j is the sum of earlier sale totals, and b is the paid amount printed in the
        ' balance section.
        Dim b As Double
        Dim k As Double
        Dim j As Double
        Dim g As Double
        Dim h As Double
        Dim I_Row As Integer
        Dim tmpNum2 As String
        Dim comp3 As String
        Dim ceo3 As String
        Dim addr13 As String
        Dim addr23 As String
        Dim tel3 As String
        Dim recvComp As String
        Dim recvCeo As String
        Dim recvAddr1 As String
        Dim recvAddr2 As String
        Dim recvTel As String
        Dim loginName As String
        Dim vat As String '사업자번호
        Dim accountNum As String '계좌번호

        Dim reader As SqlCeDataReader = Nothing
        Dim strSQL As String

        Try
            ' gm and k are running sums over the payment rows, so they must start at zero before
            ' the loop.
            gm = 0
            h = 0
            g = 0
            k = 0

            '공급자 정보 사업자번호 username address telephone
            strSQL = ""
            strSQL = strSQL & " SELECT compname, ceoname, addr1, addr2, telno1, compsn FROM customer "
            ' The supplier is the customer row with part 9. Its code comes from
            ' SelectGongOfficeCode_Opt when that option is nonzero, and from g_nOcode otherwise.
            strSQL = strSQL & " WHERE part= 9"
            '20210913 CUSTOMER 추가조건
            If SelectGongOfficeCode_Opt = 0 Then
                strSQL = strSQL & " AND code = '" & g_nOcode & "' "
            Else
                strSQL = strSQL & " AND code = '" & SelectGongOfficeCode_Opt & "' "
            End If

            ' A reader left as Nothing is treated as no data: a message is shown and the method
            ' returns before anything is printed.
            GetSqlReader(strSQL, reader)
            If Not reader Is Nothing Then
                ' Only the first row returned is used.
                reader.Read()
                loginName = g_sUsernm
                comp3 = reader(0)
                ceo3 = reader(1)
                addr13 = reader(2)
                addr23 = reader(3)
                tel3 = reader(4)
                vat = reader(5)
                reader.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Return
            End If

            '공급받는자 정보 선택한 코드의 정보
            strSQL = ""
            strSQL = strSQL & " SELECT compname, ceoname, addr1, addr2,  telno1, curn_baln_buy, curn_baln_sale FROM customer "
            ' Single quotes in the customer code are doubled before the code is embedded in the
            ' SQL text.
            strSQL = strSQL & " WHERE code= '" & Replace(txtCcode.Text, "'", "''") & "'"

            GetSqlReader(strSQL, reader)
            If Not reader Is Nothing Then
                reader.Read()
                recvComp = reader(0).ToString
                recvCeo = reader(1).ToString
                recvAddr1 = reader(2).ToString
                recvAddr2 = reader(3).ToString
                recvTel = reader(4).ToString
                ' The earlier balance is curn_baln_sale minus curn_baln_buy. For example, sale
                ' 300,000 and buy 100,000 give m = 200,000.
                m = reader(6) - reader(5)
                reader.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Return
            End If

            ' OPT_PrtBold is compared as the text "True", so any other value, including a
            ' differently cased one, leaves srt at 0.
            If OPT_PrtBold = "True" Then
                srt = 2
            Else
                srt = 0
            End If

            ' This first block opens the printer, prints the receipt title and prints the supplier
            ' and receiver sections, ending with the column heading for the payment rows.
            With New PrinterControl
                .PrinterOpen()
                .PrinterSetBarCodeHeight(50)
                .PrinterSetBarCodeWidth(2211)
                .PrinterSetBarcodeText(2222)
                .PrinterSetFont(2001, 2000, 2000, 2000, 2000)
                .PrinterSetFontSize(2004, 2005)
                .PrinterSetAlign(2101)
                .PrinterPrint("영 수 증" & vbCrLf)
                .PrinterLineFeed(1)
                .PrinterSetFontSize(2000, 2000)
                .PrinterSetAlign(2100)
                .PrinterSetBold(2000 + srt)
                .PrinterPrint("발행  일시: " & Format(Now(), "yyyy-MM-dd HH:mm") & vbCrLf)
                .PrinterSetFontSize(2000, 2000)
                .PrinterSetAlign(2100)
                .PrinterSetBold(2000 + srt)
                .PrinterPrint("==========================================" & vbCrLf)
                .PrinterSetFontSize(2004, 2000)
                .PrinterSetAlign(2101)
                .PrinterPrint("공  급  자" & vbCrLf)
                .PrinterSetFontSize(2000, 2000)
                .PrinterSetAlign(2100)
                .PrinterPrint("==========================================" & vbCrLf)
                .PrinterPrint("공  급  자: " & comp3 & vbCrLf)
                .PrinterPrint("사업자  NO: " & vat & vbCrLf)
                .PrinterPrint("대  표  자: " & ceo3 & vbCrLf)
                .PrinterPrint("담  당  자: " & loginName & vbCrLf)
                .PrinterPrint("주      소: " & addr13 & addr23 & vbCrLf)
                .PrinterPrint("전화  번호: " & tel3 & vbCrLf)
                .PrinterSetFontSize(2000, 2000)
                .PrinterSetAlign(2100)
                .PrinterSetBold(2000 + srt)
                .PrinterPrint("==========================================" & vbCrLf)
                .PrinterSetFontSize(2004, 2000)
                .PrinterSetAlign(2101)
                .PrinterPrint("공 급 받 는 자" & vbCrLf)
                .PrinterSetFontSize(2000, 2000)
                .PrinterSetAlign(2100)
                .PrinterPrint("==========================================" & vbCrLf)
                .PrinterPrint("공급받는자: " & recvComp & vbCrLf)
                .PrinterPrint("대  표  자: " & recvCeo & vbCrLf)
                .PrinterPrint("주      소: " & recvAddr1 & recvAddr2 & vbCrLf)
                .PrinterPrint("전화  번호: " & recvTel & vbCrLf)
                .PrinterSetFontSize(2000, 2000)
                .PrinterSetAlign(2100)
                .PrinterSetBold(2000 + srt)
                .PrinterPrint("==========================================" & vbCrLf)
                .PrinterSetFontSize(2004, 2000)
                .PrinterSetAlign(2101)
                .PrinterPrint("입 금 내 역" & vbCrLf)
                .PrinterSetFontSize(2000, 2000)
                .PrinterSetAlign(2100)
                .PrinterPrint("==========================================" & vbCrLf)
                .PrinterPrint("  입금일자          입금액        할인액  " & vbCrLf)
                .PrinterPrint("------------------------------------------" & vbCrLf)
            End With

            ' Runs once per grid row up to m_RowCount2. With zero rows no lines are printed and
            ' the total below prints 0.
            For I_Row = 0 To m_RowCount2 - 1

                tmpNum2 = Trim(DGReceive.Item(I_Row, 1).ToString) '입금일자

                ' Each cell's text is trimmed, passed through CurrenceNum and then Val, so g and h
                ' are Doubles before they are formatted again.
                g = Val(CurrenceNum(Trim(DGReceive.Item(I_Row, 2).ToString))) '입금액
                h = Val(CurrenceNum(Trim(DGReceive.Item(I_Row, 3).ToString))) '할인금액
                k = k + h
                ' gm adds both the payment and the discount, while k adds only the discount.
                gm = gm + g + h '20180920

                With New PrinterControl
                    ' The date is followed by the payment right-aligned in 16 characters
                    ' and the discount in 13. Changing either width shifts the columns against the
                    ' heading line above.
                    .PrinterPrint(" " & tmpNum2 & Format(g, "#,##0.###").PadLeft(16) + Format(h, "#,##0.###").PadLeft(13) + vbCrLf)

                End With

            Next

            With New PrinterControl
                .PrinterPrint("------------------------------------------" & vbCrLf)
                .PrinterSetFontSize(2004, 2000)
                ' The total is gm - k, which equals the sum of the payments alone. For example,
                ' rows (10,000 paid, 500 discount) and (5,000, 0) give gm 15,500 and k 500, so
                ' 15,000 is printed.
                .PrinterPrint("합계: " & Format(gm - k, "#,##0.###").PadLeft(15) & vbCrLf)
                .PrinterSetFontSize(2000, 2000)
                .PrinterLineFeed(1)
            End With


            '20180920 시준거래처의 이전잔액을 구하도록 수정함
            If m_sTblnm = "sale" And g_DBver >= "002" And Not (m_seq = 0) Then
                ' Runs only for the sale table, a database version text at or above "002" and a
                ' nonzero m_seq. It sums total over this customer's sale rows whose seq is below
                ' m_seq.
                Try
                    strSQL = ""
                    strSQL = strSQL & "SELECT sum(total) as total "
                    strSQL = strSQL & " FROM sale "
                    strSQL = strSQL & " WHERE ccode = '" & Replace(txtCcode.Text, "'", "''") & "'"
                    '20183003 거래처마스터원장 프린트 시준거래처 이전 잔액 계산을 출력 순서별로 처리함
                    strSQL = strSQL & " AND seq < " & m_seq

                    GetSqlReader(strSQL, reader)
                    If Not reader Is Nothing Then
                        ' The aggregate query returns a single row, so j ends up holding that sum.
                        While reader.Read
                            j = Val(reader.Item("total").ToString)
                        End While
                    Else
                        j = 0
                    End If
                Catch ex As Exception
                    ' An error here shows a message but is caught inside this block, so printing
                    ' continues with j unchanged.
                    MessageBox.Show(ex.Message)

                Finally
                    ' The reader is closed here whether or not the query failed, before the shared
                    ' variable is reused.
                    If Not reader Is Nothing Then
                        reader.Close()
                    End If

                End Try
            End If

            ' The balance section is printed for the sale table, or for any table when the
            ' ChkMibulUse option is "True".
            If m_sTblnm = "sale" Or GetOptionValue("ChkMibulUse", "False") = "True" Then
                '20180920 입금액은 부가세 별도임
                '영수증에 입금 내역이 부가세별도로 준영수증으로 변경함
                '20180920 시준거래처의 이전잔액을 구하도록 수정함
                Dim sNowInputPrice As Double = 0
                Dim sSkipInput As Double = 0
                ' These are the same three conditions that computed j above, so j and gm2 are
                ' always used together.
                If m_sTblnm = "sale" And g_DBver >= "002" And Not (m_seq = 0) Then
                    ' gm2 feeds the previous-balance line, and b is the amount printed as paid.
                    gm2 = NowInputPriceSeq(txtCcode.Text, m_seq, sNowInputPrice, sSkipInput)
                    b = NowInputPriceSeqNow(txtCcode.Text, m_seq, sNowInputPrice, sSkipInput) '20180920 영수증은 부가세 별도로 입금액이 표시됨 다른 잔액표시는 부가세 별도로 되지 않음
                Else
                    ' Outside the sequence case, b comes from NowInputPrice2 and gm2 stays 0.
                    b = NowInputPrice2(txtCcode.Text, sNowInputPrice, sSkipInput)
                End If

                With New PrinterControl
                    .PrinterPrint("------------------------------------------" & vbCrLf)
                    ' Under the sequence conditions the previous balance printed below is m + j -
                    ' gm2; otherwise it is m alone. For example, m 200,000, j 50,000 and gm2
                    ' 30,000 print 220,000.
                    .PrinterPrint("    입금액: " & Format(b, "#,##0.###").PadLeft(30) & vbCrLf) '20170306
                    '20180920 영수증에서 잔액표시할때는 부가세 포함해야함 다른 입금관련 잔액표시는 부가세 포함안되어 있음
                    If m_sTblnm = "sale" And g_DBver >= "002" And Not (m_seq = 0) Then
                        '20180920 입금내역에 포함해야함
                        .PrinterPrint("전  미수액: " & Format(m + j - gm2, "#,##0.###").PadLeft(30) & vbCrLf)
                    Else
                        '20200524 거래처마스터 원장 프린트시 전잔액문제발생
                        .PrinterPrint("전  미수액: " & Format(m, "#,##0.###").PadLeft(30) & vbCrLf)
                    End If
                    ' The current balance is printed exactly as the text box shows it,
                    ' right-padded to 30 characters, and is not recomputed here.
                    .PrinterPrint("현  미수액: " & txtNowM.Text.PadLeft(30) & vbCrLf)

                    '5. 계좌번호를 표시한다.
                    accountNum = GetOptionValue("AccountNum", "")           '계좌번호
                    ' The account number comes from the AccountNum option, and the label is
                    ' printed even when no number is set.
                    .PrinterPrint("계좌  번호: " & accountNum & vbCrLf)
                End With

            End If

            ' The memo section with its separator is printed only when PrintMemo_Opt is not empty.
            If PrintMemo_Opt <> "" Then

                With New PrinterControl
                    .PrinterPrint("==========================================" & vbCrLf)
                    .PrinterPrint(PrintMemo_Opt & vbCrLf) '비고사항 출력 2020.07.20.
                End With

            End If

            With New PrinterControl
                .PrinterPrint("==========================================" & vbCrLf)
                .PrinterPrint("" & vbCrLf)
                .PrinterSetFontSize(2004, 2000)
                .PrinterPrint("서명 : " & vbCrLf)
                .PrinterSetFontSize(2000, 2000)
                .PrinterPrint("" & vbCrLf)
                .PrinterPrint("==========================================" & vbCrLf)
                ' Feeds the number of blank lines set in OPT_PrtBlank, read through Val.
                .PrinterLineFeed(Val(OPT_PrtBlank))

                ' Blocks until the printer reports a result code for everything sent since
                ' PrinterOpen.
                nPrint = .PrinterWaitComplete()

                ' Code 999 closes the printer and leaves without any message.
                If nPrint = 999 Then

                    .PrinterClose()

                    Exit Sub
                End If

                ' Code 1017 shows the no-paper message and code 1018 the message below. Any other
                ' code reaches the normal close.
                If nPrint = 1017 Then
                    .PrinterClose()
                    MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
                    Return
                End If

                If nPrint = 1018 Then
                    .PrinterClose()
                    MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
                    Return
                End If

                .PrinterClose()

            End With

            Return

        Catch ex As Exception
            ' Exceptions from the queries, the grid or the printer calls end here as a message
            ' box.
            MessageBox.Show(ex.Message)

        Finally

        End Try

    End Sub
End Class
