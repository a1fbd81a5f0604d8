' Chooses and prints a deposit receipt for the entry on this form. Print_Rec_Start sets the
' receipt title from cbWhere and then passes control to a routine picked by the numeric Printer
' option. MC8800p_Rec reads the supplier and the customer from the customer table through
' GetSqlReader, and reads the deposit rows from DGReceive. It works out the totals and balances
' from form state (m_RowCount2, m_sTblnm, m_seq, txtCcode, txtNowM) and from option values. It
' then sends the receipt to dllPrinter one line at a time, spooling each line and printing it
' straight away.
Imports M3PosDllNet

Imports PrinterDLL_Net.dllPrinter
Imports System.IO ' FileStream function
Imports System.Text ' Encoding function
Imports System.Data.SqlClient

Imports System.Data.SqlServerCe


Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

#Region " 공통 변수 "

#End Region

#Region "영수증 양식 값 설정 "

#Region "  프린트 부분 "


    ''' <summary>
    ''' Picks the receipt routine from the numeric Printer option. Values 0, 1, 3, 6, 7, 9, 14 and
    ''' 15 go to Blue_Print1300_Big_Rec. Values 10 and 11 go to AT970_Rec. Values 12, 13 and 18 to
    ''' 23 go to STM7100_Rec. Values 16 and 17 go to MC8800p_Rec. Values 2, 4, 5 and 8 show a
    ''' message and stop. Any other value prints nothing.
    ''' </summary>
    Private Sub Print_Rec_Start()

        Dim nSelOpt As Integer = 0
        ' Val reads the leading number of the option text, so an empty or non-numeric setting
        ' gives 0 and takes the first branch.
        nSelOpt = Val(GetOptionValue("Printer", 0))
        ' The title is set before the dispatch, so it changes even when the chosen form then
        ' refuses to print. Index 0 of cbWhere gets the fixed title and every other index gets
        ' PrintTitle_Opt.
        If cbWhere.SelectedIndex = 0 Then
            m_sPrintTitle = "주 문 서"
        Else
            m_sPrintTitle = PrintTitle_Opt
        End If

        If nSelOpt = 0 Then
            Blue_Print1300_Big_Rec()

        ElseIf nSelOpt = 1 Then
            Blue_Print1300_Big_Rec()
        ElseIf nSelOpt = 2 Then

            MessageBox.Show("해당 영수증 양식은 입금 영수증을 지원하지 않습니다.")
            Exit Sub

        ElseIf nSelOpt = 3 Then
            Blue_Print1300_Big_Rec()
        ElseIf nSelOpt = 4 Then

            MessageBox.Show("해당 영수증 양식은 입금 영수증을 지원하지 않습니다.")
            Exit Sub

        ElseIf nSelOpt = 5 Then
            MessageBox.Show("해당 영수증 양식은 입금 영수증을 지원하지 않습니다.")
            Exit Sub

        ElseIf nSelOpt = 6 Then
            Blue_Print1300_Big_Rec()
        ElseIf nSelOpt = 7 Then
            Blue_Print1300_Big_Rec()
        ElseIf nSelOpt = 8 Then
            MessageBox.Show("해당 영수증 양식은 입금 영수증을 지원하지 않습니다.")
            Exit Sub
        ElseIf nSelOpt = 9 Then
            Blue_Print1300_Big_Rec()
        ElseIf nSelOpt = 10 Then
            AT970_Rec()
        ElseIf nSelOpt = 11 Then
            AT970_Rec()
        ElseIf nSelOpt = 12 Then
            STM7100_Rec()
        ElseIf nSelOpt = 13 Then
            STM7100_Rec()
        ElseIf nSelOpt = 14 Then
            Blue_Print1300_Big_Rec()

        ElseIf nSelOpt = 15 Then
            Blue_Print1300_Big_Rec()
        ElseIf nSelOpt = 16 Then
            MC8800p_Rec()
        ElseIf nSelOpt = 17 Then
            MC8800p_Rec()
        ElseIf nSelOpt = 18 Then
            STM7100_Rec()
        ElseIf nSelOpt = 19 Then
            STM7100_Rec()

        ElseIf nSelOpt = 20 Then
            STM7100_Rec()

        ElseIf nSelOpt = 21 Then
            STM7100_Rec()
        ElseIf nSelOpt = 22 Then

            STM7100_Rec()
        ElseIf nSelOpt = 23 Then

            STM7100_Rec()
        End If

    End Sub


    ''' <summary>
    ''' Prints a payment receipt: supplier, customer, the rows of DGReceive, totals, balances,
    ''' account number and memo. Any exception is shown in a message, though the paper can stop
    ''' partway.
    ''' </summary>
    Private Sub MC8800p_Rec()
        '추가된 영수증


        Dim Reader As SqlCeDataReader = Nothing
        Dim sSql As String

        Try

            Dim Sao_BuyCompName As String '//  상호명
            Dim Sao_BuySaupNumber As String
            Dim Sao_BuyCeoName As String
            Dim Sao_BuyUserName As String
            Dim Sao_BuyAddress1 As String
            Dim Sao_BuyAddress2 As String
            Dim Sao_BuyTel As String
            Dim D_CourtDay As String
            Dim Sao_BuyCompName2 As String '//  상호명
            Dim Sao_BuyCeoName2 As String
            Dim Sao_BuyAddress12 As String
            Dim Sao_BuyAddress22 As String
            Dim Sao_BuyTel2 As String

            Dim D_TotalSum As Double
            Dim D_Total_M As Double  '// 전 미수액
            Dim D_Total_M_Now As Double
            Dim D_Input_Now As Double
            Dim D_PrevSale As Double
            Dim D_moneys As Double
            Dim D_jan As Double
            Dim D_input As Double
            Dim nRet As Double
            Dim kk As Double

            Dim i As Integer


            D_TotalSum = 0
            D_moneys = 0
            D_input = 0
            D_jan = 0

            sSql = ""
            ' The supplier is the customer row with part 9. Its code is g_nOcode unless
            ' SelectGongOfficeCode_Opt holds a nonzero code, in which case that code is used.
            sSql = sSql & " SELECT compname, ceoname, addr1, addr2, telno1, compsn FROM customer "
            sSql = sSql & " WHERE part= 9"
            If SelectGongOfficeCode_Opt = 0 Then
                sSql = sSql & " AND code = '" & g_nOcode & "' "
            Else
                sSql = sSql & " AND code = '" & SelectGongOfficeCode_Opt & "' "
            End If

            ' GetSqlReader fills Reader. When Reader comes back as Nothing, printing stops with a
            ' message before anything reaches the printer.
            GetSqlReader(sSql, Reader)
            If Reader IsNot Nothing Then

                Reader.Read()
                Sao_BuyUserName = g_sUsernm
                ' Items are read in the column order of the SELECT: name, CEO, the two address
                ' parts, phone and business number. The user name comes from g_sUsernm, not from
                ' the query.
                Sao_BuyCompName = Reader.Item(0)
                Sao_BuyCeoName = Reader.Item(1)
                Sao_BuyAddress1 = Reader.Item(2)
                Sao_BuyAddress2 = Reader.Item(3)
                Sao_BuyTel = Reader.Item(4)
                Sao_BuySaupNumber = Reader.Item(5)
                ' The reader is closed here because the same variable is reused for the customer
                ' query.
                Reader.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If


            sSql = ""
            ' Looks up the customer by the code in txtCcode. Single quotes are doubled, so a code
            ' that contains an apostrophe stays inside the SQL literal.
            sSql = sSql & " SELECT compname, ceoname, addr1, addr2,  telno1, curn_baln_buy, curn_baln_sale FROM customer "

            sSql = sSql & " WHERE code= '" & txtCcode.Text.Replace("'", "''") & "'"

            GetSqlReader(sSql, Reader)
            If Reader IsNot Nothing AndAlso Reader.Read() Then

                Sao_BuyCompName2 = Reader.Item(0).ToString()
                Sao_BuyCeoName2 = Reader.Item(1).ToString()
                Sao_BuyAddress12 = Reader.Item(2).ToString()
                Sao_BuyAddress22 = Reader.Item(3).ToString()
                Sao_BuyTel2 = Reader.Item(4).ToString()
                ' The earlier balance is the sale balance minus the buy balance. For example,
                ' curn_baln_sale 500,000 and curn_baln_buy 120,000 give 380,000.
                D_Total_M = Reader.Item(6) - Reader.Item(5)
                Reader.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            Dim bold As Boolean

            ' OPT_PrtBold is compared as text, so only the exact string "True" turns bold on. The
            ' flag is passed to every line.
            If OPT_PrtBold = "True" Then
                bold = True
            Else
                bold = False
            End If

            ' Every printed line follows the same steps. First the justification is set: 1 for
            ' headings, 0 for body lines. Then the text is spooled with a second argument of 3 for
            ' the title, 2 for section headings, the total and the signature, and 0 otherwise.
            ' Finally the spool is printed at once.
            dllPrinter.SetJustification_Printer(1)
            ' Fixed texts go through String.Format with no placeholders, so the extra argument is
            ' ignored. Names from the database and the memo are passed as they are.
            dllPrinter.Save_Spool_Printer(String.Format("영 수 증" & vbCrLf, 3), 3, bold)
            dllPrinter.Print_Spool_Printer(True)
            dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0, bold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            ' The issue time is the machine clock at print time, not a date stored with the entry.
            dllPrinter.Save_Spool_Printer(String.Format("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf, 0), 0, bold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(1)
            dllPrinter.Save_Spool_Printer(String.Format("공  급  자" & vbCrLf, 2), 2, bold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.Save_Spool_Printer("공  급  자: " & Sao_BuyCompName & vbCrLf, 0, bold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.Save_Spool_Printer("사업자  NO: " & Sao_BuySaupNumber & vbCrLf, 0, bold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.Save_Spool_Printer("대  표  자: " & Sao_BuyCeoName & vbCrLf, 0, bold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.Save_Spool_Printer("담  당  자: " & Sao_BuyUserName & vbCrLf, 0, bold)
            dllPrinter.Print_Spool_Printer(True)

            ' The two address parts are joined with no separator between them.
            dllPrinter.Save_Spool_Printer("주      소: " & Sao_BuyAddress1 & Sao_BuyAddress2 & vbCrLf, 0, bold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.Save_Spool_Printer("전화  번호: " & Sao_BuyTel & vbCrLf, 0, bold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(1)
            dllPrinter.Save_Spool_Printer(String.Format("공 급 받 는 자" & vbCrLf, 2), 2, bold)
            dllPrinter.Print_Spool_Printer(True)


            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.Save_Spool_Printer("공급받는자: " & Sao_BuyCompName2 & vbCrLf, 0, bold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.Save_Spool_Printer("대  표  자: " & Sao_BuyCeoName2 & vbCrLf, 0, bold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.Save_Spool_Printer("주      소: " & Sao_BuyAddress12 & Sao_BuyAddress22 & vbCrLf, 0, bold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.Save_Spool_Printer("전화  번호: " & Sao_BuyTel2 & vbCrLf, 0, bold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bold)
            dllPrinter.Print_Spool_Printer(True)


            dllPrinter.SetJustification_Printer(1)
            dllPrinter.Save_Spool_Printer(String.Format("입 금 내 역" & vbCrLf, 2), 2, bold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bold)
            dllPrinter.Print_Spool_Printer(True)


            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("  입금일자          입금액        할인액  " & vbCrLf, 0), 0, bold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, bold)
            dllPrinter.Print_Spool_Printer(True)


            ' Prints one line per row of DGReceive, with m_RowCount2 setting how many rows are
            ' read. When it is 0 the loop is skipped and the total prints as 0.
            For i = 0 To (m_RowCount2 - 1)

                ' Column 1 holds the date, column 2 the deposit and column 3 the discount,
                ' matching the header. Amounts are trimmed, passed through CurrenceNum and turned
                ' into numbers by Val, which gives 0 for text that does not start with a number.
                D_CourtDay = Trim(DGReceive.Item(i, 1).ToString)
                D_input = Val(CurrenceNum(Trim(DGReceive.Item(i, 2).ToString)))
                D_moneys = Val(CurrenceNum(Trim(DGReceive.Item(i, 3).ToString)))
                ' D_jan collects only the discounts, while D_TotalSum collects deposits plus
                ' discounts. Their difference is therefore the deposits alone.
                D_jan = D_jan + D_moneys
                D_TotalSum = D_TotalSum + D_input + D_moneys

                dllPrinter.SetJustification_Printer(0)
                ' Widths 16 and 13 line the amounts up under the header.
                ' PadLeft never cuts, so a longer date or amount pushes the rest of the line
                ' right.
                dllPrinter.Save_Spool_Printer(" " & D_CourtDay & Format(D_input, "#,##0.###").PadLeft(16) & Format(D_moneys, "#,##0.###").PadLeft(13) & vbCrLf, 0, bold)
                dllPrinter.Print_Spool_Printer(True)


            Next

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, bold)
            dllPrinter.Print_Spool_Printer(True)
            dllPrinter.SetJustification_Printer(0)
            ' For example, rows (50,000 deposit, 2,000 discount) and (30,000, 0) give a D_TotalSum
            ' of 82,000 and a D_jan of 2,000. The printed total is 80,000.
            dllPrinter.Save_Spool_Printer(String.Format("합계: " & Format(D_TotalSum - D_jan, "#,##0.###").PadLeft(15) & vbCrLf, 2), 2, bold)
            dllPrinter.Print_Spool_Printer(True)
            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0, bold)
            dllPrinter.Print_Spool_Printer(True)

            ' The earlier-sales sum is fetched only for an entry in the sale table with a nonzero
            ' m_seq and a DB version text of "002" or above. The version check is a string
            ' comparison, and And evaluates all three parts.
            If m_sTblnm = "sale" And g_DBver >= "002" And m_seq <> 0 Then
                Try
                    sSql = ""
                    sSql = sSql & "SELECT sum(total) as total "
                    sSql = sSql & " FROM sale "
                    sSql = sSql & " WHERE ccode = '" & txtCcode.Text.Replace("'", "''") & "'"
                    ' Sums the totals of this customer's earlier sales, that is, those whose seq
                    ' is below the current one.
                    sSql = sSql & " AND seq < " & m_seq

                    ' SUM returns a single row. When there is no earlier sale the value is NULL,
                    ' ToString gives an empty string and Val turns it into 0.
                    GetSqlReader(sSql, Reader)

                    If Reader IsNot Nothing Then

                        Do While Reader.Read

                            D_PrevSale = Val(Reader("total").ToString)

                        Loop
                    Else
                        D_PrevSale = 0

                    End If

                Catch ex As Exception
                    ' A failure here is shown, but printing goes on with D_PrevSale still at 0.
                    MessageBox.Show(ex.Message)

                Finally
                    ' The reader is closed whether or not the query worked, and the outer Finally
                    ' checks it again.
                    If Reader IsNot Nothing Then Reader.Close()
                End Try

            End If


            '현재 미수액

            D_Input_Now = 0
            ' D_Input_Now and kk are reset to 0 before they are handed to the balance helpers.
            kk = 0

            ' This is the same condition as above, so nRet is set only in the sale branch.
            ' Elsewhere it stays 0 but is never used.
            If m_sTblnm = "sale" And g_DBver >= "002" And m_seq <> 0 Then
                ' nRet from NowInputPriceSeq is subtracted from the earlier balance below. The
                ' result of NowInputPriceSeqNow is what the deposit line shows.
                nRet = NowInputPriceSeq(txtCcode.Text, m_seq, D_Input_Now, kk)
                D_Total_M_Now = NowInputPriceSeqNow(txtCcode.Text, m_seq, D_Input_Now, kk)

            Else
                D_Total_M_Now = NowInputPrice2(txtCcode.Text, D_Input_Now, kk)

            End If

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, bold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            ' The deposit line shows the helper's result, not the grid total printed above it.
            dllPrinter.Save_Spool_Printer(String.Format("    입금액: " & Format(D_Total_M_Now, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, bold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)

            If m_sTblnm = "sale" And g_DBver >= "002" And m_seq <> 0 Then
                ' For a sale entry, the earlier balance is the stored balance plus earlier sales
                ' minus nRet, for example 380,000 + 200,000 - 150,000 = 430,000. Otherwise the
                ' stored balance prints as it is.
                dllPrinter.Save_Spool_Printer(String.Format("전  미수액: " & Format(D_Total_M + D_PrevSale - nRet, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, bold)

            Else
                dllPrinter.Save_Spool_Printer(String.Format("전  미수액: " & Format(D_Total_M, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, bold)

            End If

            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            ' The current balance is taken from the text of txtNowM as shown, not computed here,
            ' so that field must be filled before printing.
            dllPrinter.Save_Spool_Printer("현  미수액: " & txtNowM.Text.PadLeft(30) & vbCrLf, 0, bold)
            dllPrinter.Print_Spool_Printer(True)

            Dim sao_account As String

            ' The account number comes from the AccountNum option, and the label prints even when
            ' the option is unset.
            sao_account = GetOptionValue("AccountNum", "")

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer("계좌  번호: " & sao_account & vbCrLf, 0, bold)
            dllPrinter.Print_Spool_Printer(True)

            ' The memo prints, with a separator line above it, only when PrintMemo_Opt is not
            ' empty.
            If PrintMemo_Opt <> "" Then

                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bold)
                dllPrinter.Print_Spool_Printer(True)

                dllPrinter.SetJustification_Printer(0)
                dllPrinter.Save_Spool_Printer(PrintMemo_Opt & vbCrLf, 0, bold)
                dllPrinter.Print_Spool_Printer(True)
            End If

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("" & vbCrLf, 0), 0, bold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            ' The signature line has a blank line above and below it to leave room for writing.
            dllPrinter.Save_Spool_Printer(String.Format("서명 : " & vbCrLf, 2), 2, bold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("" & vbCrLf, 0), 0, bold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bold)
            dllPrinter.Print_Spool_Printer(True)


            ' The loop runs from 0 to OPT_PrtBlank inclusive, so a setting of 3 feeds 4 blank
            ' lines and a negative value feeds none. It reuses i from the row loop.
            For i = 0 To OPT_PrtBlank

                dllPrinter.Save_Spool_Printer(String.Format("" & vbCrLf, 0), 0, bold)
                dllPrinter.Print_Spool_Printer(True)

            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' A reader left open when an exception interrupts a query is closed here.
            If Reader IsNot Nothing Then Reader.Close()

        End Try
    End Sub








#End Region

#End Region

#Region "  Sub / Function "

#End Region

End Class
