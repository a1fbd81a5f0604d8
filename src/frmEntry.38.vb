' Prints a payment receipt for the customer code in txtCcode on one of two printer types: the
' first routine builds text packets through PrinterDLL_Net, and the second drives a Bluebird.BIP
' printer directly. Both run the same steps in the same order. They read the supplier row (part 9)
' and the customer row from the customer table, then print the supplier block, the customer block
' and one line per DGReceive row with a total. After that they compute the deposit and
' previous-balance figures from the sale table and the NowInputPrice helpers, and print the
' account number, an optional memo and a signature area. They share form state: txtCcode, txtNowM,
' DGReceive, m_RowCount2, m_sTblnm, m_seq, and the global options and version.
Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Receipt routine for the printer driven through text packets: strings are queued with
    ''' PrnDef_TextPacketAddString, sent with PrnDef_TextPacketSend, and each send is followed by a
    ''' wait that returns a status code.
    ''' </summary>
    Private Sub AT970_Rec()

        Dim sTotRObuf As String 'RO
        Dim sTotRCbuf As String 'RC
        Dim sTotSObuf As String 'SO
        Dim sTotSCbuf As String 'SC
        Dim sNowM As String 'NM
        Dim sTelNo As String
        Dim sComment As String
        Dim sBanknum As String
        Dim sCustCeo As String
        Dim sCustAddr2 As String
        Dim sCustTel As String
        ' Holds the status returned by each PrnDef_PrintAndWaitComplete call: 1, 2 and 3 are
        ' reported as messages, and other values pass silently.
        Dim nDcnt As Integer = 0
        Dim intCnt As Integer
        Dim strSabunCode As String
        Dim strSabunName As String


        ' dtmMRSts is the customer's stored balance, dtmMRSts1 comes from NowInputPriceSeq, and
        ' dtmMRSts3 collects the discount column over all rows.
        Dim dtmMRSts As Double
        Dim dtmMRSts1 As Double
        Dim dtmMRSts3 As Double
        Dim dtMRS As Double
        Dim dtMRStot As Double
        Dim dtMRC As Double
        Dim dtMRSReamt As Double
        Dim oRs As SqlServerCe.SqlCeDataReader

        Try

            ' The accumulators start at zero so that the row loop can add to them; with no rows
            ' the printed total stays 0.
            dtMRStot = 0
            dtMRSReamt = 0
            dtMRS = 0
            dtmMRSts3 = 0

            ' (2)
            strSabunName = ""
            strSabunName = (strSabunName + " SELECT compname, ceoname, addr1, addr2, telno1, compsn FROM customer ")
            strSabunName = (strSabunName + " WHERE part= 9")
            ' An office option of 0 selects the code in g_nOcode; any other value is used as the
            ' supplier code itself.
            If SelectGongOfficeCode_Opt = 0 Then
                strSabunName = strSabunName + " AND code = '" & g_nOcode & "' "
            Else
                strSabunName = strSabunName + " AND code = '" & SelectGongOfficeCode_Opt & "' "
            End If

            ' GetSqlReader fills oRs; a Nothing reader ends the routine with a message before
            ' anything is printed.
            GetSqlReader(strSabunName, oRs)

            If Not oRs Is Nothing Then
                ' Only the first row is read, and the return value of Read is not checked, so the
                ' fields come from that one row.
                oRs.Read()
                ' The person-in-charge line prints the current user name from g_sUsernm, not a
                ' value from the query.
                strSabunCode = g_sUsernm

                '공급자 상호-------------------
                sTotSCbuf = oRs(0)
                '-------------------------------
                '공급자 대표자-----------------
                sTotRCbuf = oRs(1)


                '공급자 주소-------------------
                sTotSObuf = oRs(2)
                sNowM = oRs(3)


                '공급자 전화-------------------
                sTelNo = oRs(4)

                '공급자 사업자번호 -------------
                sTotRObuf = oRs(5)
                ' The reader is closed here because the same oRs variable is reused for the
                ' customer query.
                oRs.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            ' (1)


            strSabunName = ""
            strSabunName = (strSabunName + " SELECT compname, ceoname, addr1, addr2,  telno1, curn_baln_buy, curn_baln_sale FROM customer ")
            ' Single quotes in the typed code are doubled so that the value stays inside the SQL
            ' string literal.
            strSabunName = (strSabunName + " WHERE code= '" & Me.txtCcode.Text.Replace("'", "''") & "'")
            GetSqlReader(strSabunName, oRs)

            If Not oRs Is Nothing Then
                ' Columns 0 to 4 fill the customer block, and the balance is column 6 minus column
                ' 5 (curn_baln_sale minus curn_baln_buy). For example, 120,000 − 20,000 gives
                ' 100,000.
                oRs.Read()
                sBanknum = oRs(0)  ' 상호
                sCustCeo = oRs(1) ' 대표자
                sComment = oRs(2) ' 주소
                sCustAddr2 = oRs(3) ' 주소
                sCustTel = oRs(4)  ' 전화번호

                '거래처 전미수액
                dtmMRSts = oRs(6) - oRs(5)
                oRs.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If


            '********************** 버퍼에 문자열을 조합합니다.*****************************
            Dim Style As PrinterDLL_Net.Printer.TextOptions
            ' Plain style with every option at 0, used for body text and restored after each
            ' heading.
            Style.bFont_A_B = 0
            Style.bEmphasized = 0
            Style.bDouble_Height = 0
            Style.bDouble_Width = 0
            Style.bUnderline = 0
            Style.nJustification = 0
            Style.nLineFeed_mm = 0

            Dim StyleBig As PrinterDLL_Net.Printer.TextOptions
            StyleBig.bFont_A_B = 0
            StyleBig.bEmphasized = 0
            ' Double height and double width, used only for the receipt title.
            StyleBig.bDouble_Height = 1
            StyleBig.bDouble_Width = 1
            StyleBig.bUnderline = 0
            StyleBig.nJustification = 0
            StyleBig.nLineFeed_mm = 0

            Dim StyleTitle As PrinterDLL_Net.Printer.TextOptions
            StyleTitle.bFont_A_B = 0
            ' Emphasized and double width, used for the section headings, the total line and the
            ' signature label.
            StyleTitle.bEmphasized = 1
            StyleTitle.bDouble_Height = 0
            StyleTitle.bDouble_Width = 1
            StyleTitle.bUnderline = 0
            StyleTitle.nJustification = 0
            StyleTitle.nLineFeed_mm = 0


            ' Applies the configured speed and strobe settings before any packet is built.
            print.PrnDef_CurrentMax421(g_iAT970Speed, g_iAT970Strobe1, g_iAT970Strobe2)
            ' ----------------------------------------------------------------------
            print.PrnDef_TextPacketSetOptions(StyleBig)
            print.PrnDef_TextPacketAddString("   영 수 증" & vbCrLf)
            print.PrnDef_TextPacketSetOptions(Style)
            print.PrnDef_TextPacketAddString(" " & vbCrLf)
            ' The issue time is taken from the clock at print time, not from any stored record.
            print.PrnDef_TextPacketAddString("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf)
            print.PrnDef_TextPacketAddString("================================" & vbCrLf)
            print.PrnDef_TextPacketSetOptions(StyleTitle)
            print.PrnDef_TextPacketAddString("    공 급 자" & vbCrLf)
            print.PrnDef_TextPacketSetOptions(Style)
            print.PrnDef_TextPacketAddString("================================" & vbCrLf)


            '공급자 상호
            print.PrnDef_TextPacketAddString("공  급  자: " & sTotSCbuf & vbCrLf)

            '공급자 사업자번호
            print.PrnDef_TextPacketAddString("사업자  NO: " & sTotRObuf & vbCrLf)

            '공급자 대표자
            print.PrnDef_TextPacketAddString("대  표  자: " & sTotRCbuf & vbCrLf)
            ' The ruled lines are 32 characters wide, and every label is padded to the same width
            ' so that the values start in one column.
            print.PrnDef_TextPacketAddString("담  당  자: " & strSabunCode & vbCrLf)
            print.PrnDef_TextPacketAddString("주      소: " & sTotSObuf & sNowM & vbCrLf)
            print.PrnDef_TextPacketAddString("전화  번호: " & sTelNo & vbCrLf)

            print.PrnDef_TextPacketAddString("================================" & vbCrLf)
            print.PrnDef_TextPacketSetOptions(StyleTitle)
            print.PrnDef_TextPacketAddString(" 공 급 받 는 자" & vbCrLf)
            print.PrnDef_TextPacketSetOptions(Style)
            print.PrnDef_TextPacketAddString("================================" & vbCrLf)

            ' 공급받는자 상호
            print.PrnDef_TextPacketAddString("공급받는자: " & sBanknum & vbCrLf)

            '공급받는자 대표자
            print.PrnDef_TextPacketAddString("대  표  자: " & sCustCeo & vbCrLf)

            '공급받는자 주소
            print.PrnDef_TextPacketAddString("주      소: " & sComment & sCustAddr2 & vbCrLf)

            '공급받는자 전화번호
            print.PrnDef_TextPacketAddString("전화  번호: " & sCustTel & vbCrLf)
            print.PrnDef_TextPacketAddString("================================" & vbCrLf)
            print.PrnDef_TextPacketSetOptions(StyleTitle)
            print.PrnDef_TextPacketAddString("  입 금 내 역" & vbCrLf)
            print.PrnDef_TextPacketSetOptions(Style)
            print.PrnDef_TextPacketAddString("================================" & vbCrLf)
            ' The column headings line up with the row format below: a leading space and the date,
            ' then the amount padded to 11 characters and the discount padded to 8.
            print.PrnDef_TextPacketAddString("  입금일자     입금액   할인액  " & vbCrLf)
            print.PrnDef_TextPacketAddString("--------------------------------" & vbCrLf)

            ' The header blocks are sent and printed before the rows are read, so a later failure
            ' still leaves the header printed.
            print.PrnDef_TextPacketSend()

            ' The status is only reported. Even on "No Paper" the routine goes on to queue the
            ' rows.
            nDcnt = print.PrnDef_PrintAndWaitComplete(50)
            If 1 = nDcnt Then
                MessageBox.Show("No Paper")
            Else
                If 2 = nDcnt Then
                    MessageBox.Show("Ack Timerout")
                Else
                    If 3 = nDcnt Then
                        MessageBox.Show("Response TimeOut")
                    End If
                End If
            End If


            '자료를읽을 준비가되면 필드에 할당

            For intCnt = 0 To m_RowCount2 - 1

                ' Grid columns 1, 2 and 3 give the date text, the deposit amount and the discount
                ' for each of the m_RowCount2 rows.
                strSabunName = Trim(Me.DGReceive.Item(intCnt, 1).ToString)
                ' Val reads the leading number of the cleaned text and yields 0 when the text has
                ' none, so a blank cell counts as zero.
                dtMRS = Val(ModString.CurrenceNum(Trim(Me.DGReceive.Item(intCnt, 2).ToString)))
                dtMRSReamt = Val(ModString.CurrenceNum(Trim(Me.DGReceive.Item(intCnt, 3).ToString)))
                ' dtMRStot adds both the amount and the discount while dtmMRSts3 adds only the
                ' discount, so their difference is the sum of the amounts.
                dtmMRSts3 = dtmMRSts3 + dtMRSReamt
                dtMRStot = dtMRStot + dtMRS + dtMRSReamt


                ' Format "#,##0.###" adds thousands separators and up to three decimals, so
                ' 12345.5 becomes "12,345.5", right-aligned in 11 characters.
                print.PrnDef_TextPacketAddString(" " & strSabunName & Format(dtMRS, "#,##0.###").PadLeft(11) & Format(dtMRSReamt, "#,##0.###").PadLeft(8) & vbCrLf)
                ' Rows 0, 10, 20 and so on trigger a send, so the first row prints alone right
                ' after the header. The rows after the last multiple of 10 stay queued until the
                ' final send.
                If (intCnt Mod 10) = 0 Then

                    print.PrnDef_TextPacketSend()

                    nDcnt = print.PrnDef_PrintAndWaitComplete(50)
                    If 1 = nDcnt Then
                        MessageBox.Show("No Paper")
                    Else
                        If 2 = nDcnt Then
                            MessageBox.Show("Ack Timerout")
                        Else
                            If 3 = nDcnt Then
                                MessageBox.Show("Response TimeOut")
                            End If
                        End If
                    End If
                End If
            Next

            print.PrnDef_TextPacketAddString("--------------------------------" & vbCrLf)
            print.PrnDef_TextPacketSetOptions(StyleTitle)
            ' For example, rows of (10,000 amount, 500 discount) and (5,000, 0) give dtMRStot
            ' 15,500 and dtmMRSts3 500, so the total printed is 15,000.
            print.PrnDef_TextPacketAddString("합계: " & Format((dtMRStot - dtmMRSts3), "#,##0.###").PadLeft(10) & vbCrLf)
            print.PrnDef_TextPacketSetOptions(Style)
            print.PrnDef_TextPacketAddString(" " & vbCrLf)


            '2016-02-23
            If m_sTblnm = "sale" And g_DBver >= "002" And m_seq <> 0 Then
                ' This runs only for the sale table with a nonzero m_seq and a version string that
                ' is not lower than "002" in a character-by-character comparison. It sums the
                ' customer's sales with a lower seq.
                Try

                    strSabunName = ""
                    strSabunName += "SELECT sum(total) as total "
                    strSabunName += " FROM sale "
                    strSabunName += " WHERE ccode = '" & Me.txtCcode.Text.Replace("'", "''") & "'"
                    ' m_seq is joined in as a bare number, so the condition is a numeric
                    ' comparison.
                    strSabunName += " AND seq < " & m_seq
                    Call GetSqlReader(strSabunName, oRs)
                    If Not oRs Is Nothing Then
                        While oRs.Read
                            ' SUM returns a single row. When no rows match, the NULL total
                            ' converts to an empty string and Val turns it into 0.
                            dtMRC = Val(oRs("total").ToString)

                        End While
                    Else
                        dtMRC = 0
                    End If
                Catch ex As Exception
                    ' A query error only shows a message, and the receipt goes on with dtMRC at 0.
                    MessageBox.Show(ex.Message)
                Finally
                    If Not oRs Is Nothing Then oRs.Close()

                End Try
            End If
            '2016-02-23(E)
            Dim dtNowMRBuy As Double = 0
            Dim dtNowMRBuydc As Double = 0

            '2016-02-23
            If m_sTblnm = "sale" And g_DBver >= "002" And m_seq <> 0 Then

                ' The same three-part condition is tested again. dtMRSReamt is overwritten here,
                ' so the deposit line shows the helper's result rather than the last grid row.
                dtmMRSts1 = NowInputPriceSeq(Me.txtCcode.Text, m_seq, dtNowMRBuy, dtNowMRBuydc)
                dtMRSReamt = NowInputPriceSeqNow(Me.txtCcode.Text, m_seq, dtNowMRBuy, dtNowMRBuydc)


            Else
                ' Without a sale sequence, the deposit comes from NowInputPrice2, and dtmMRSts1
                ' and dtMRC are not used.
                dtMRSReamt = NowInputPrice2(Me.txtCcode.Text, dtNowMRBuy, dtNowMRBuydc)
            End If


            print.PrnDef_TextPacketAddString("--------------------------------" & vbCrLf)
            print.PrnDef_TextPacketAddString("    입금액: " & Format(dtMRSReamt, "#,##0.###").PadLeft(20) & vbCrLf)
            '2016-02-23
            If m_sTblnm = "sale" And g_DBver >= "002" And m_seq <> 0 Then
                ' The previous balance is the stored balance plus the earlier sales minus the
                ' NowInputPriceSeq result. For example, 100,000 + 30,000 − 20,000 prints 110,000.
                print.PrnDef_TextPacketAddString("전  미수액: " & Format(dtmMRSts + dtMRC - dtmMRSts1, "#,##0.###").PadLeft(20) & vbCrLf)
            Else
                print.PrnDef_TextPacketAddString("전  미수액: " & Format(dtmMRSts, "#,##0.###").PadLeft(20) & vbCrLf)
            End If
            '2016-02-23(E)

            print.PrnDef_TextPacketAddString("현  미수액: " & Me.txtNowM.Text.PadLeft(20) & vbCrLf)

            ' sNowM is reused here for the account number option (empty by default), since the
            ' supplier address that it held is already queued.
            sNowM = GetOptionValue("AccountNum", "")
            '계좌번호 추가
            print.PrnDef_TextPacketAddString("계좌  번호: " & sNowM & vbCrLf)

            '메모 추가
            If PrintMemo_Opt <> "" Then
                ' The memo block is added only when the PrintMemo_Opt option is not empty.
                print.PrnDef_TextPacketAddString("================================" & vbCrLf)
                print.PrnDef_TextPacketAddString(PrintMemo_Opt & vbCrLf)
            End If

            '여기부터 서명
            print.PrnDef_TextPacketAddString("================================" & vbCrLf)
            ' The signature label is framed by blank lines in the title style so that there is
            ' room to sign.
            print.PrnDef_TextPacketAddString(vbCrLf)
            print.PrnDef_TextPacketSetOptions(StyleTitle)
            print.PrnDef_TextPacketAddString("서명" & vbCrLf)
            print.PrnDef_TextPacketAddString(vbCrLf)
            print.PrnDef_TextPacketSetOptions(Style)
            '여기까지 서명
            print.PrnDef_TextPacketAddString("================================" & vbCrLf)
            ' Blank lines advance the paper after the last ruled line.
            print.PrnDef_TextPacketAddString(vbCrLf)
            print.PrnDef_TextPacketAddString(vbCrLf)
            print.PrnDef_TextPacketAddString(vbCrLf)

            print.PrnDef_TextPacketAddString(vbCrLf)
            print.PrnDef_TextPacketAddString(vbCrLf)
            print.PrnDef_TextPacketAddString(vbCrLf)
            print.PrnDef_TextPacketAddString(vbCrLf)
            ' This final send prints everything queued since the last flush, including the
            ' trailing rows, the total and the balance lines.
            print.PrnDef_TextPacketSend()
            nDcnt = print.PrnDef_PrintAndWaitComplete(50)
            ' Statuses 1 and 2 leave the routine at once. Status 3 only shows a message, and any
            ' other value passes silently.
            If 1 = nDcnt Then
                MessageBox.Show("No Paper")
                Exit Sub
            Else
                If 2 = nDcnt Then
                    MessageBox.Show("Ack Timerout")
                    Exit Sub
                Else
                    If 3 = nDcnt Then
                        MessageBox.Show("Response TimeOut")
                    End If
                End If
            End If

        Catch ee As Exception
            ' Any exception, including a database field conversion error, stops printing at that
            ' point and shows the message.
            MessageBox.Show(ee.Message)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Receipt routine for the Bluebird printer. Text goes straight to PrintText with a font type
    ''' number, and the Finally block waits for the job and closes the printer.
    ''' </summary>
    Private Sub Blue_Print1300_Big_Rec()

        ' The printer object is created before the Try block so that the Finally block can always
        ' wait on it and close it.
        Dim myPrinter As New Bluebird.BIP.Printer.Printer
        Dim szParam As String = ""
        Dim sTotRCbuf As String 'RC
        Dim sTotRObuf As String 'RO
        Dim sTotSCbuf As String 'SC
        Dim sTotSObuf As String 'SO
        Dim sNowM As String 'NM
        Dim sTelNo As String
        Dim sComment As String
        Dim sBanknum As String
        Dim sCustCeo As String
        Dim sCustAddr2 As String
        Dim sCustTel As String
        Dim dtmMRSts3 As Double
        Dim dtMRStot As Double
        Dim dtMRSReamt As Double
        Dim strSabunCode As String
        Dim strSabunName As String

        Dim dtMRC As Double
        Dim dtMRSts1 As Double
        Dim intCnt As Integer
        Dim dtMRS As Double
        Dim oRs As SqlServerCe.SqlCeDataReader
        Dim sPrintBuff As String = ""
        Dim FONTTYPE_TITLE As Long
        Dim m_sDownDirectory(2) As Byte
        Dim dtmMRSts As Double

        Dim strAccountNum As String

        Try

            ' The totals start at zero for the row loop, so an empty grid prints a total of 0.
            dtMRStot = 0
            dtMRSReamt = 0
            dtMRS = 0
            dtmMRSts3 = 0

            ' (2)
            strSabunName = ""
            strSabunName = (strSabunName + " SELECT compname, ceoname, addr1, addr2, telno1, compsn FROM customer ")
            strSabunName = (strSabunName + " WHERE part= 9")
            ' As in the first routine, an office option of 0 selects g_nOcode as the supplier
            ' code.
            If SelectGongOfficeCode_Opt = 0 Then
                strSabunName = strSabunName + " AND code = '" & g_nOcode & "' "
            Else
                strSabunName = strSabunName + " AND code = '" & SelectGongOfficeCode_Opt & "' "
            End If

            GetSqlReader(strSabunName, oRs)

            ' A missing reader stops the routine with a message. The Finally block still runs,
            ' even though the printer has not been opened yet.
            If Not oRs Is Nothing Then
                oRs.Read()
                strSabunCode = g_sUsernm

                '공급자 상호-------------------
                sTotSCbuf = oRs(0)
                '-------------------------------
                '공급자 대표자-----------------
                sTotRCbuf = oRs(1)


                '공급자 주소-------------------
                sTotSObuf = oRs(2)
                sNowM = oRs(3)


                '공급자 전화-------------------
                sTelNo = oRs(4)

                '공급자 사업자번호 -------------
                sTotRObuf = oRs(5)
                oRs.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            ' (1)


            strSabunName = ""
            strSabunName = (strSabunName + " SELECT compname, ceoname, addr1, addr2,  telno1, curn_baln_buy, curn_baln_sale FROM customer ")
            ' The customer code is quote-escaped before it is placed in the SQL literal.
            strSabunName = (strSabunName + " WHERE code= '" & Me.txtCcode.Text.Replace("'", "''") & "'")
            GetSqlReader(strSabunName, oRs)

            If Not oRs Is Nothing Then
                ' As before, the balance is curn_baln_sale (column 6) minus curn_baln_buy (column
                ' 5).
                oRs.Read()
                sBanknum = oRs(0)  ' 상호
                sCustCeo = oRs(1) ' 대표자
                sComment = oRs(2) ' 주소
                sCustAddr2 = oRs(3) ' 주소
                sCustTel = oRs(4)  ' 전화번호

                '거래처 전미수액
                dtmMRSts = oRs(6) - oRs(5)
                oRs.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            '********************** 버퍼에 문자열을 조합합니다.*****************************
            If OPT_PrtBold = "True" Then
                FONTTYPE_TITLE = 1
            Else
                FONTTYPE_TITLE = 0
            End If

            ' Open returns False on failure, and the routine then ends without printing.
            If Not myPrinter.Open(0) Then
                MessageBox.Show("Open Error")
                Exit Sub
            End If

            ' Density, line spacing and font registration are set once, before any text is
            ' printed.
            myPrinter.SetDensity(4)
            myPrinter.SetLineSpacing(24)
            myPrinter.RegisterFontType(2)

            ' The title text comes from m_sPrintTitle and uses its own font number instead of
            ' FONTTYPE_TITLE.
            myPrinter.PrintText(m_sPrintTitle & vbCrLf, 58)
            myPrinter.PrintText(" " & vbCrLf, FONTTYPE_TITLE)
            myPrinter.PrintText("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf, FONTTYPE_TITLE)
            myPrinter.PrintText("================================" & vbCrLf, FONTTYPE_TITLE)
            ' Section headings add 8 to the base font type, so the bold option still applies to
            ' them.
            myPrinter.PrintText("   공  급  자   " & vbCrLf, 8 + FONTTYPE_TITLE)
            myPrinter.PrintText("================================" & vbCrLf, FONTTYPE_TITLE)


            '공급자 상호
            myPrinter.PrintText("공  급  자: " & sTotSCbuf & vbCrLf, FONTTYPE_TITLE)

            '공급자 사업자번호
            myPrinter.PrintText("사업자  NO: " & sTotRObuf & vbCrLf, FONTTYPE_TITLE)

            '공급자 대표자
            myPrinter.PrintText("대  표  자: " & sTotRCbuf & vbCrLf, FONTTYPE_TITLE)
            myPrinter.PrintText("담  당  자: " & strSabunCode & vbCrLf, FONTTYPE_TITLE)
            myPrinter.PrintText("주      소: " & sTotSObuf & sNowM & vbCrLf, FONTTYPE_TITLE)
            myPrinter.PrintText("전화  번호: " & sTelNo & vbCrLf, FONTTYPE_TITLE)

            myPrinter.PrintText("================================" & vbCrLf, FONTTYPE_TITLE)
            myPrinter.PrintText("   공급받는자   " & vbCrLf, 8 + FONTTYPE_TITLE)
            myPrinter.PrintText("================================" & vbCrLf, FONTTYPE_TITLE)

            ' 공급받는자 상호
            myPrinter.PrintText("공급받는자: " & sBanknum & vbCrLf, FONTTYPE_TITLE)

            '공급받는자 대표자
            myPrinter.PrintText("대  표  자: " & sCustCeo & vbCrLf, FONTTYPE_TITLE)

            '공급받는자 주소
            myPrinter.PrintText("주      소: " & sComment & sCustAddr2 & vbCrLf, FONTTYPE_TITLE)

            '공급받는자 전화번호
            myPrinter.PrintText("전화  번호: " & sCustTel & vbCrLf, FONTTYPE_TITLE)
            myPrinter.PrintText(" " & vbCrLf, FONTTYPE_TITLE)
            myPrinter.PrintText("================================" & vbCrLf, FONTTYPE_TITLE)
            myPrinter.PrintText("    입금내역    " & vbCrLf, 8 + FONTTYPE_TITLE)
            myPrinter.PrintText("================================" & vbCrLf, FONTTYPE_TITLE)
            myPrinter.PrintText("  입금일자     입금액   할인액  " & vbCrLf, FONTTYPE_TITLE)
            myPrinter.PrintText("--------------------------------" & vbCrLf, FONTTYPE_TITLE)

            ' Rows are printed one PrintText call at a time with no batching. The amount and
            ' discount columns use the same padding as in the first routine.
            For intCnt = 0 To m_RowCount2 - 1
                strSabunName = Trim(Me.DGReceive.Item(intCnt, 1).ToString)
                dtMRS = Val(ModString.CurrenceNum(Trim(Me.DGReceive.Item(intCnt, 2).ToString)))
                dtMRSReamt = Val(ModString.CurrenceNum(Trim(Me.DGReceive.Item(intCnt, 3).ToString)))
                dtmMRSts3 = dtmMRSts3 + dtMRSReamt
                dtMRStot = dtMRStot + dtMRS + dtMRSReamt

                myPrinter.PrintText(" " & strSabunName & Format(dtMRS, "#,##0.###").PadLeft(11) & Format(dtMRSReamt, "#,##0.###").PadLeft(8) & vbCrLf, FONTTYPE_TITLE)
            Next

            myPrinter.PrintText("--------------------------------" & vbCrLf, FONTTYPE_TITLE)
            ' The total is the sum of the amounts, since the discounts are subtracted back out,
            ' and it is printed in font type 8 whatever the bold option is.
            myPrinter.PrintText("합계: " & Format((dtMRStot - dtmMRSts3), "#,##0.###").PadLeft(10) & vbCrLf, 8)
            myPrinter.PrintText(" " & vbCrLf, FONTTYPE_TITLE)

            '2016-02-23
            If m_sTblnm = "sale" And g_DBver >= "002" And m_seq <> 0 Then
                ' The earlier-sales sum is taken only for the sale table with a version of at
                ' least "002" and a nonzero m_seq. A query error leaves dtMRC at 0.
                Try

                    strSabunName = ""
                    strSabunName += "SELECT sum(total) as total "
                    strSabunName += " FROM sale "
                    strSabunName += " WHERE ccode = '" & Me.txtCcode.Text.Replace("'", "''") & "'"
                    strSabunName += " AND seq < " & m_seq
                    Call GetSqlReader(strSabunName, oRs)
                    If Not oRs Is Nothing Then
                        While oRs.Read
                            dtMRC = Val(oRs("total").ToString)

                        End While
                    Else
                        dtMRC = 0
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                Finally
                    If Not oRs Is Nothing Then oRs.Close()

                End Try
            End If
            '2016-02-23(E)
            Dim dtNowMRBuy As Double = 0
            Dim dtNowMRBuydc As Double = 0

            '2016-02-23
            If m_sTblnm = "sale" And g_DBver >= "002" And m_seq <> 0 Then

                ' dtMRSts1 is used only in the previous-balance line, and the printed deposit is
                ' replaced by the helper result.
                dtMRSts1 = NowInputPriceSeq(Me.txtCcode.Text, m_seq, dtNowMRBuy, dtNowMRBuydc)
                dtMRSReamt = NowInputPriceSeqNow(Me.txtCcode.Text, m_seq, dtNowMRBuy, dtNowMRBuydc)


            Else
                dtMRSReamt = NowInputPrice2(Me.txtCcode.Text, dtNowMRBuy, dtNowMRBuydc)

            End If

            ' The whole balance section prints only for the sale table or when ChkMibulUse is
            ' "True", which differs from the first routine where it always prints.
            If m_sTblnm = "sale" Or (GetOptionValue("ChkMibulUse", "False") = "True") Then
                myPrinter.PrintText("--------------------------------" & vbCrLf, FONTTYPE_TITLE)
                myPrinter.PrintText("    입금액: " & Format(dtMRSReamt, "#,##0.###").PadLeft(20) & vbCrLf, FONTTYPE_TITLE)
                '2016-02-23
                If m_sTblnm = "sale" And g_DBver >= "002" And m_seq <> 0 Then
                    ' The previous balance is the stored balance plus the earlier sales minus
                    ' dtMRSts1. For example, 100,000 + 30,000 − 20,000 gives 110,000.
                    myPrinter.PrintText("전  미수액: " & Format(dtmMRSts + dtMRC - dtMRSts1, "#,##0.###").PadLeft(20) & vbCrLf, FONTTYPE_TITLE)
                Else
                    myPrinter.PrintText("전  미수액: " & Format(dtmMRSts, "#,##0.###").PadLeft(20) & vbCrLf, FONTTYPE_TITLE)
                End If
                '2016-02-23(E)

                myPrinter.PrintText("현  미수액: " & Me.txtNowM.Text.PadLeft(20) & vbCrLf, FONTTYPE_TITLE)

                ' The account number comes from the AccountNum option, with an empty string as the
                ' default.
                strAccountNum = GetOptionValue("AccountNum", "")
                '계좌번호 추가
                myPrinter.PrintText("계좌  번호: " & strAccountNum & vbCrLf, FONTTYPE_TITLE)
            End If
            '메모 추가
            If PrintMemo_Opt <> "" Then
                ' The memo prints whether or not the balance section was printed.
                myPrinter.PrintText("================================" & vbCrLf, FONTTYPE_TITLE)
                myPrinter.PrintText(PrintMemo_Opt & vbCrLf, FONTTYPE_TITLE)
            End If
            myPrinter.PrintText("================================" & vbCrLf, FONTTYPE_TITLE)

            '여기부터 서명
            myPrinter.PrintText(vbCrLf, FONTTYPE_TITLE)
            ' The signature label uses font type 8 directly, so it ignores the bold option.
            myPrinter.PrintText("서명 : " & vbCrLf, 8)
            myPrinter.PrintText(vbCrLf, FONTTYPE_TITLE)
            '여기까지 서명
            myPrinter.PrintText("================================" & vbCrLf, FONTTYPE_TITLE)
            ' The trailing blank lines use font 0 and only advance the paper.
            myPrinter.PrintText(vbCrLf, 0)
            myPrinter.PrintText(vbCrLf, 0)
            myPrinter.PrintText(vbCrLf, 0)

            myPrinter.PrintText(vbCrLf, 0)
            myPrinter.PrintText(vbCrLf, 0)
            myPrinter.PrintText(vbCrLf, 0)
            myPrinter.PrintText(vbCrLf, 0)


        Catch ee As Exception
            ' An exception stops the printing where it occurred. Whatever was already sent is
            ' still flushed by the Finally block.
            MessageBox.Show(ee.Message)
        Finally
            ' This runs on every exit from the Try block, including the early Exit Sub paths, so
            ' it waits for the job to finish and then closes the printer.
            myPrinter.WaitUntilPrintEnd()
            myPrinter.Close()
        End Try

    End Sub

End Class
