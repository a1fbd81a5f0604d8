' Prints a trade slip for the customer in txtCcode on a serial receipt printer, using the checked
' rows of the DGTrade grid. Woosim_Print first reads the own office row (part 9) and the receiving
' customer from the customer table. It then opens the printer from the port, baud and protocol
' options and queues each section with SaveSpool as the ChkAT970Prt_* flags allow. Nothing is sent
' until PrintSpool is called at the end. For the sale table on database version 002 or later, the
' grid carries a sequence column that shifts the other columns by one, and the prior balance and
' payments are computed per sequence range. Errors in the outer block show a message box and
' abandon the print.
Imports System.Security.Cryptography
Imports System.Data.SqlServerCe

Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both customer lookups run before InitPrinter, so a missing supplier or customer row leaves
    ''' the method before the port is opened.
    ''' </summary>
    Private Sub Woosim_Print()
        Dim o_Recv1 As SqlCeDataReader = Nothing
        ' nYetAmt holds the customer's stored balance and nTotReVal the payment amount printed as
        ' received; nUnCollect and nRecvAmt are reset to 0 and passed to the NowInputPrice*
        ' helpers.
        Dim nRecvAmt As Double, nTotReVal As Double, nYetAmt As Double, nUnCollect As Double
        Dim bAuto As Boolean

        ' Lowest and highest sequence numbers among the checked rows; together they decide which
        ' payment helper runs.
        Dim nMinSeq As Integer, nMaxSeq As Integer
        Dim nSeqReVal As Double
        Dim buffer(2) As Byte
        Dim result As Integer
        Dim bpath As String = ""

        Dim sprt As String, sBaud As Integer

        bpath = ""

        Dim sGiveComp As String, sGiveCeo As String, sGiveAddr1 As String, sGiveAddr2 As String, sGiveTel As String, sGiveUser As String
        Dim sReciveComp As String, sReciveCeo As String, sReciveAddr1 As String, sReciveAddr2 As String, sReciveTel As String
        Dim lResult As Boolean

        Dim sQry As String

        ' The Catch at the end shows the message of any exception, including a missing row, and
        ' stops printing.
        Try
            ' Closes any printer connection before InitPrinter opens the port again below.
            lResult = ClosePrinter()

            bpath = ""
            sprt = ""

            ' 공급자
            sQry = ""
            sQry = sQry + "SELECT compname, ceoname, addr1, addr2, telno1 "
            sQry = sQry + " FROM customer "
            sQry = sQry + " WHERE part= 9"
            ' Option value 0 means the supplier code is g_nOcode; any other value is used as the
            ' supplier code itself, in its text form.
            If ModMain.SelectGongOfficeCode_Opt = 0 Then
                sQry = sQry + " AND code = '" & g_nOcode & "' "
            Else
                sQry = sQry + " AND code = '" & ModMain.SelectGongOfficeCode_Opt.ToString & "' "
            End If

            GetSqlReader(sQry, o_Recv1)

            ' A reader of Nothing after GetSqlReader is treated as a communication problem, and
            ' the method returns with a message.
            If Not o_Recv1 Is Nothing Then
                ' Only the first row is read. If no row matches, reading the columns raises and
                ' the whole print stops with a message.
                o_Recv1.Read()

                ' The staff name printed for the supplier is the logged-in user, not a column from
                ' the query.
                sGiveUser = g_sUsernm
                sGiveComp = o_Recv1.Item(0)
                sGiveCeo = o_Recv1.Item(1)
                sGiveAddr1 = o_Recv1.Item(2)
                sGiveAddr2 = o_Recv1.Item(3)
                sGiveTel = o_Recv1.Item(4)

                o_Recv1.Close()
            Else
                MessageBox.Show("통신 상태가 좋지 못합니다.")
                Exit Sub
            End If

            sQry = ""
            sQry = sQry + " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            sQry = sQry + " FROM customer "
            ' Quotes in the typed code are doubled so the SQL literal stays intact; part <> 9
            ' keeps the office's own row out of the result.
            sQry = sQry + " WHERE code= '" & txtCcode.Text.Replace("'", "''") & "'"
            sQry = sQry + " AND part <> 9 "

            GetSqlReader(sQry, o_Recv1)

            ' When Read returns False because no customer matches, the Else branch closes the
            ' reader and returns before anything is printed.
            If Not o_Recv1 Is Nothing AndAlso o_Recv1.Read() Then
                sReciveComp = o_Recv1.Item(0)
                sReciveCeo = o_Recv1.Item(1)
                sReciveAddr1 = o_Recv1.Item(2)
                sReciveAddr2 = o_Recv1.Item(3)
                sReciveTel = o_Recv1.Item(4)
                ' The prior unpaid amount is the sale balance minus the buy balance, e.g.
                ' curn_baln_sale 500,000 and curn_baln_buy 200,000 give 300,000.
                nYetAmt = o_Recv1.Item(6) - o_Recv1.Item(5)

                o_Recv1.Close()
            Else
                If Not o_Recv1 Is Nothing Then o_Recv1.Close()
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            ' Values "0" to "9" map to COM1: through COM10: and "10" maps to BSP2:, so the default
            ' "1" gives COM2:; any other value leaves sprt empty.
            Dim tmpPort As String = GetOptionValue("SetPort", "1").ToString
            If tmpPort = "0" Then
                sprt = "COM1:"
            ElseIf tmpPort = "1" Then
                sprt = "COM2:"
            ElseIf tmpPort = "2" Then
                sprt = "COM3:"
            ElseIf tmpPort = "3" Then
                sprt = "COM4:"
            ElseIf tmpPort = "4" Then
                sprt = "COM5:"
            ElseIf tmpPort = "5" Then
                sprt = "COM6:"
            ElseIf tmpPort = "6" Then
                sprt = "COM7:"
            ElseIf tmpPort = "7" Then
                sprt = "COM8:"
            ElseIf tmpPort = "8" Then
                sprt = "COM9:"
            ElseIf tmpPort = "9" Then
                sprt = "COM10:"
            ElseIf tmpPort = "10" Then
                sprt = "BSP2:"
            End If

            ' Values "0" to "4" choose 9600 to 115200, and the default "0" gives 9600; an unknown
            ' value leaves sBaud at 0.
            Dim tmpBaudRate As String = GetOptionValue("BaudRate", "0").ToString
            If tmpBaudRate = "0" Then
                sBaud = 9600
            ElseIf tmpBaudRate = "1" Then
                sBaud = 19200
            ElseIf tmpBaudRate = "2" Then
                sBaud = 38400
            ElseIf tmpBaudRate = "3" Then
                sBaud = 57600
            ElseIf tmpBaudRate = "4" Then
                sBaud = 115200
            End If

            ' "0" sets bAuto True and "1" sets it False; any other value leaves it at the Boolean
            ' default False. The key is read under the spelling "SetProtcol".
            Dim tmpProtocol As String = GetOptionValue("SetProtcol", "0").ToString
            If tmpProtocol = "0" Then
                bAuto = True
            ElseIf tmpProtocol = "1" Then
                bAuto = False
            End If
            result = InitPrinter(sprt, sBaud, bAuto)

            buffer(0) = &H1B
            buffer(1) = &H20
            buffer(2) = &H0
            ' Sends the three bytes in buffer as a control command right after init, before any
            ' text is spooled.
            result = ControlCommand(buffer, 3)

            result = SaveSpool(vbLf, 0, False) 'Line Feed

            ' The ChkAT970Prt_* options are strings compared with the text "True", so a section
            ' prints only when its flag holds exactly that text.
            If ModMain.ChkAT970Prt_Title_Opt = "True" Then
                result = SaveSpool(m_sPrintTitle.ToString & vbLf, 3, True)
            End If

            If ModMain.ChkAT970Prt_Time_Opt = "True" Then
                result = SaveSpool("발행시간: " & Format(Now, "yyyy-MM-dd HH:mm") & vbLf, 0, False)
            End If

            If ModMain.ChkAT970Prt_Give_Opt = "True" Then
                result = SaveSpool("================================" & vbLf, 0, True)
                ' With cbWhere index 1 the labels swap: the own office is printed as the receiver
                ' here, and the customer block below prints the customer as the supplier.
                If cbWhere.SelectedIndex = 1 Then
                    result = SaveSpool("공급받는자:" & sGiveComp & vbLf, 0, False)
                Else
                    result = SaveSpool("공급자:" & sGiveComp & vbLf, 0, False)
                End If

                result = SaveSpool("대표자:" & sGiveCeo & vbLf, 0, False)
                result = SaveSpool("주소:" & sGiveAddr1 & sGiveAddr2 & vbLf, 0, False)
                result = SaveSpool("TEL:" & sGiveTel & vbLf, 0, False)
                result = SaveSpool("담당자:" & sGiveUser & vbLf, 0, False)
                result = SaveSpool("담당자HP:" & g_sUserhp & vbLf, 0, False)
            End If

            If ModMain.ChkAT970Prt_Recive_Opt = "True" Then
                result = SaveSpool("--------------------------------" & vbLf, 0, True)
                If cbWhere.SelectedIndex = 1 Then
                    result = SaveSpool("공급자:" & sReciveComp & vbLf, 0, False)
                Else
                    result = SaveSpool("공급받는자:" & sReciveComp & vbLf, 0, False)
                End If

                result = SaveSpool("대표자:" & sReciveCeo & vbLf, 0, False)
                result = SaveSpool("주소:" & sReciveAddr1 & sReciveAddr2 & vbLf, 0, False)
                result = SaveSpool("TEL:" & sReciveTel & vbLf, 0, False)
            End If

            If ModMain.ChkAT970Prt_Sale1_Opt = "True" Then
                result = SaveSpool("================================" & vbLf, 0, True)
                result = SaveSpool(" 상품명/규격       수량    금액 " & vbLf, 0, True)
                result = SaveSpool("--------------------------------" & vbLf, 0, False)
            End If

            ' nTotalSale adds up the amount of every checked row, even when the item lines
            ' themselves are not printed.
            Dim nTotalSale As Double, nRePrice As Double, nMnyVal As Double
            nMnyVal = 0 : nTotalSale = 0

            Dim sName As String, sMea As String
            Dim nspec As Double, nQty As Double

            Dim nCnt1 As Integer = 0
            Dim tCol, i As Integer
            Dim icr As Integer

            'Checked Item Count
            tCol = 0
            ' The bound m_RowCount - 2 leaves out the grid's last row; a row counts only when
            ' column 0 holds the check mark "√".
            For i = 0 To m_RowCount - 2
                If DGTrade(i, 0) = "√" Then tCol = tCol + 1
            Next

            icr = 0
            For i = 0 To m_RowCount - 2
                If DGTrade(i, 0) = "√" Then
                    ' The string comparison puts "001" below "002". In this branch the name and
                    ' spec are in columns 1 and 2, and quantity, unit, spec and amount are in
                    ' columns 5 to 8. The Else branch reads every column one place to the right
                    ' because column 1 there holds the sequence number.
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then
                        ' An empty quantity cell counts as 1, and commas are removed before
                        ' conversion to Double, so "1,200" becomes 1200.
                        nQty = IIf(Trim(DGTrade(i, 5).ToString.Replace(",", "")) = "", "1", DGTrade(i, 5).ToString.Replace(",", ""))
                        sMea = Trim(DGTrade(i, 6).ToString.Replace(",", ""))
                        nspec = Trim(DGTrade(i, 7).ToString.Replace(",", ""))
                        nMnyVal = Trim(DGTrade(i, 8).ToString.Replace(",", ""))

                        nTotalSale = nTotalSale + nMnyVal

                        sName = DGTrade(i, 1)
                        ' When PrintNormNot_Opt is False, the spec is appended after a slash,
                        ' giving "name/spec".
                        If ModMain.PrintNormNot_Opt = False Then
                            sName = sName & "/" & DGTrade(i, 2)
                        End If

                        ' The widths 19 + 3 + 10 add up to 32, the length of the separator lines,
                        ' so each item takes one line; the format "#,##0.###" turns 12345.5 into
                        ' "12,345.5".
                        sName = HLeft(sName, 19, False)

                        If ModMain.ChkAT970Prt_Sale1_Opt = "True" Then
                            result = SaveSpool(sName & Format(nQty, "").PadLeft(3) & Format(nMnyVal, "#,##0.###").PadLeft(10) & vbLf, 0, False)
                        End If

                        nCnt1 = nCnt1 + 1

                        If ModMain.PrintDivLine_Opt = "True" Then
                            result = SaveSpool("--------------------------------" & vbLf, 0, True)
                        End If

                        ' icr counts the item rows printed; with m_bPrintSpaceLine set, a blank
                        ' line follows the 10th, 20th, and every later tenth item.
                        icr = icr + 1
                        '품목 10번째마다 Line 하나띄우기
                        If m_bPrintSpaceLine Then
                            If icr Mod 10 = 0 Then
                                result = SaveSpool(vbLf, 0, True)
                            End If
                        End If
                    Else
                        ' These are the same steps as in the branch above, with every column one
                        ' place to the right.
                        nQty = IIf(Trim(DGTrade(i, 6).ToString.Replace(",", "")) = "", "1", DGTrade(i, 6).ToString.Replace(",", ""))
                        sMea = Trim(DGTrade(i, 7).ToString.Replace(",", ""))
                        nspec = Trim(DGTrade(i, 8).ToString.Replace(",", ""))
                        nMnyVal = Trim(DGTrade(i, 9).ToString.Replace(",", ""))

                        nTotalSale = nTotalSale + nMnyVal

                        sName = DGTrade(i, 2)
                        If ModMain.PrintNormNot_Opt = False Then
                            sName = sName & "/" & DGTrade(i, 3)
                        End If

                        sName = HLeft(sName, 19, False)

                        If ModMain.ChkAT970Prt_Sale1_Opt = "True" Then
                            result = SaveSpool(sName & Format(nQty, "").PadLeft(3) & Format(nMnyVal, "#,##0.###").PadLeft(10) & vbLf, 0, False)
                        End If

                        nCnt1 = nCnt1 + 1

                        If ModMain.PrintDivLine_Opt = "True" Then
                            result = SaveSpool("--------------------------------" & vbLf, 0, True)
                        End If

                        icr = icr + 1
                        '품목 10번째마다 Line 하나띄우기
                        If m_bPrintSpaceLine Then
                            If icr Mod 10 = 0 Then
                                result = SaveSpool(vbLf, 0, True)
                            End If
                        End If
                    End If
                End If
            Next

            result = SaveSpool("================================" & vbLf, 0, True)
            ' The item count prints tCol from the first pass, which matches the number of rows
            ' handled in the second pass.
            result = SaveSpool("품목수량 : " & tCol & " 건" & vbLf, 0, False)

            If ModMain.ChkAT970Prt_Total_Opt = "True" Then
                result = SaveSpool("합계:" & Format(nTotalSale, "#,##0.###").PadLeft(11) & vbLf & vbLf, 2, True)
            End If

            '전잔고
            If m_sTblnm = "sale" And g_DBver >= "002" Then
                ' With no checked row nMinSeq is set to 99 and nMaxSeq stays 0. Val of a
                ' non-numeric cell counts as 0.
                nMinSeq = Integer.MaxValue
                nMaxSeq = 0

                'Seq 번호로 SET
                For i = 0 To m_RowCount - 2
                    If DGTrade(i, 0) = "√" Then
                        ' Val reads the sequence from column 1; e.g. checked sequences 7, 9 and 8
                        ' give nMinSeq 7 and nMaxSeq 9.
                        If nMinSeq > Val(DGTrade(i, 1)) Then nMinSeq = Val(DGTrade(i, 1))
                        If nMaxSeq < Val(DGTrade(i, 1)) Then nMaxSeq = Val(DGTrade(i, 1))
                    End If
                Next
                If nMinSeq = Integer.MaxValue Then nMinSeq = 99

                '전잔고 구하기
                Try
                    sQry = ""
                    sQry = sQry + "SELECT sum(total) as total "
                    sQry = sQry + " FROM sale "
                    sQry = sQry + " WHERE ccode = '" & txtCcode.Text.Replace("'", "''") & "'"
                    ' Sums this customer's sale totals with a sequence below the first checked
                    ' one. When no such row exists, SUM returns NULL, its text is empty and Val
                    ' gives 0.
                    sQry = sQry + " AND seq < " & nMinSeq

                    GetSqlReader(sQry, o_Recv1)

                    If Not o_Recv1 Is Nothing Then
                        Do While o_Recv1.Read
                            nRePrice = Val(o_Recv1.Item("total").ToString)
                        Loop
                    Else
                        nRePrice = 0
                    End If
                Catch ex As Exception
                    ' A failure here only shows the message, and printing continues with nRePrice
                    ' still at 0.
                    MessageBox.Show(ex.Message)
                Finally
                    ' The Finally block closes the reader on both the success and the error path.
                    If Not o_Recv1 Is Nothing Then o_Recv1.Close()
                End Try
            End If

            nUnCollect = 0 : nRecvAmt = 0
            ' The option text, "True" by default, is converted to Boolean for this test.
            If GetOptionValue("ChkSeqInputPrice", "True") Then
                If m_sTblnm <> "sale" Or g_DBver < "002" Then
                    nTotReVal = NowInputPrice2(txtCcode.Text, nUnCollect, nRecvAmt) ' 현재입금 & 입금미수
                Else
                    nSeqReVal = NowInputPriceSeq(txtCcode.Text, nMinSeq, nUnCollect, nRecvAmt)
                    ' A range of sequences (min below max) goes to NowInputPriceSeqMulti; a single
                    ' sequence, or none, goes to NowInputPriceSeqNow. nSeqReVal from
                    ' NowInputPriceSeq is subtracted from the prior balance below.
                    If nMinSeq <> nMaxSeq And nMinSeq < nMaxSeq Then
                        nTotReVal = NowInputPriceSeqMulti(txtCcode.Text, nMinSeq, nMaxSeq, nUnCollect, nRecvAmt)
                    Else
                        nTotReVal = NowInputPriceSeqNow(txtCcode.Text, nMinSeq, nUnCollect, nRecvAmt)
                    End If
                End If
            Else
                nTotReVal = NowInputPrice2(txtCcode.Text, nUnCollect, nRecvAmt) ' 현재입금 & 입금미수
            End If

            result = SaveSpool("--------------------------------" & vbLf, 0, True)

            If ModMain.ChkAT970Prt_Omisu_Opt = "True" Then
                If m_sTblnm <> "sale" Or g_DBver < "002" Then
                    result = SaveSpool("전미수액:" & Format(nYetAmt, "#,##0.###").PadLeft(23) & vbLf, 0, True)
                Else
                    ' For sale, the prior unpaid amount is the stored balance plus earlier sales
                    ' minus nSeqReVal, e.g. 300,000 + 80,000 − 30,000 = 350,000.
                    result = SaveSpool("전미수액:" & Format(nYetAmt + nRePrice - nSeqReVal, "#,##0.###").PadLeft(23) & vbLf, 0, True)
                End If
            End If
            If ModMain.ChkAT970Prt_Remo_Opt = "True" Then
                result = SaveSpool("  입금액:" & Format(nTotReVal, "#,##0.###").PadLeft(23) & vbLf, 0, True)
            End If

            If ModMain.ChkAT970Prt_Nmisu_Opt = "True" Then
                Dim nmiamt As Double
                If m_sTblnm <> "sale" Or g_DBver < "002" Then
                    ' The current unpaid amount is items plus prior minus received, e.g. 100,000 +
                    ' 300,000 − 50,000 = 350,000; the sale form also adds nRePrice − nSeqReVal so
                    ' it agrees with the prior amount printed above.
                    nmiamt = nTotalSale + nYetAmt - nTotReVal
                Else
                    nmiamt = nTotalSale + nYetAmt - nTotReVal + nRePrice - nSeqReVal
                End If
                result = SaveSpool("현미수액:" & Format(nmiamt, "#,##0.###").PadLeft(23) & vbLf & vbLf, 0, True)
            End If
            If ModMain.ChkAT970Prt_Bank_Opt = "True" Then
                ' The account number comes from the AccountNum option and is printed as stored.
                Dim sBank As String = GetOptionValue("AccountNum", "")
                result = SaveSpool("계좌번호:" & sBank & vbLf, 0, False)
            End If
            If ModMain.ChkAT970Prt_Memo_Opt = "True" Then
                result = SaveSpool("================================" & vbLf, 0, True)
                result = SaveSpool(ModMain.PrintMemo_Opt & vbLf, 0, False)
            End If
            If ModMain.ChkAT970Prt_Sign_Opt = "True" Then
                result = SaveSpool("================================" & vbLf, 0, True)
                result = SaveSpool(" " & vbLf, 0, False)
                result = SaveSpool("서명:" & vbLf, 0, False)
                result = SaveSpool(" " & vbLf, 0, False)
                result = SaveSpool("================================" & vbLf & vbLf & vbLf, 0, True)
            End If

            ' PrintSpool sends all queued lines; a return of 0 or less shows a failure message and
            ' leaves without calling ClosePrinter. The success message shows result, the value
            ' from the last SaveSpool call.
            If PrintSpool(True) > 0 Then
                MessageBox.Show("출력 데이터 전송" & result.ToString & "Byte")
            Else
                MessageBox.Show("출력에 실패했습니다.")
                Exit Sub
            End If

            Dim sMsg As String = ""
            ' The printer is closed only after a successful send.
            lResult = ClosePrinter()
            If lResult = True Then
                sMsg = "Close success"
            Else
                sMsg = "Close failure"
            End If

        Catch ex As Exception
            ' Closes the reader if the exception was raised while it was open.
            If Not o_Recv1 Is Nothing Then o_Recv1.Close()
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
