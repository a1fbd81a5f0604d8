' Prints a 32-column trade statement on a mobile printer for the rows of the DGTrade grid marked
' "√". Blue_Print1300_Big_Box first reads the own company record (part 9) and the partner record
' for txtCcode through the shared reader pRs. It then opens the Printer, prints the header blocks,
' and walks the grid once, printing each checked item and summing the totals. For "sale" with
' g_DBver of "002" or above, it uses the checked sequence range to pull earlier sales and deposits
' into the balances, then prints memo, signature and feed lines. Which blocks appear is decided by
' option strings compared with "True".
Imports Bluebird.BIP.Printer

Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

    '///////////////////////////////////////////////////////////////////////////////////////////
    '//
    '// 프린트1300
    '//
    '///////////////////////////////////////////////////////////////////////////////////////////
    Private Sub Blue_Print1300_Big_Box()
        ' Opened further down with bp.Open(0). The Finally block at the end waits on it and closes
        ' it.
        Dim bp As Printer = New Printer()

        ' Particular variable declaration 
        Dim query As String = ""
        ' One reader variable is reused for every query in this method. Each block closes it
        ' before the next GetSqlReader call replaces it.
        Dim pRs As SqlServerCe.SqlCeDataReader = Nothing
        Dim realpcode As String = ""

        Dim PrintMsg As String

        Dim binary_data(2) As Byte

        Dim breject As Boolean

        Dim PrtGong As Byte
        ' Holds 1 or 0 and is passed as the attribute argument of nearly every PrintText call.
        ' Headings add 8 to it.
        Dim PrtBold As Long

        Dim string_to_send As String = ""

        Dim i As Integer, ii As Integer

        Dim gBimin  As String '기초비민2
        Dim gBigo   As String '기초비고2
        Dim gGongno As String '사업자번호
        Dim gGongtel As String '전화번호
        Dim gGongaddr As String '주소
        Dim gGongceo As String '대표자
        Dim gGongmdhp As String '담당휴대전화
        Dim gGongmdname As String '담당자
        Dim gGongname As String '업체명

        Dim gBusnm  As String '거래처명
        Dim gBusmd  As String '거래처담담담당자
        Dim gBusnm2 As String '거래처대표자
        Dim gBusbigo As String '비고
        Dim gBusaddr As String '주소
        Dim gBustel As String '전화번호
        Dim gBusnum As String '사업자번호

        Dim gBaln   As Double '기초금액
        Dim gNBaln  As Double '기초금액
        Dim gMichul As Double '미출금    _        미수계
        Dim gTotal  As Double '총금액
        Dim gAccount As String '계좌번호

        Dim gBlnDate As String '마감일자
        Dim gBuyPrice As Double
        Dim gLastIpNum As Double '입금번호
        Dim gIpDate As String '입금일자
        Dim gIpPrice As Double '입금가액
        Dim gIpDcPrice As Double '입금할인액

        Dim gTotalPrice1 As Double
        Dim gTotalPrice2 As Double
        Dim gTotalBuy As Double
        Dim gTotalSale As Double

        Dim total_page As Integer, cur_page As Integer
        Dim toll As Double, toll1 As Double, toll2 As Double, toll_miple As Double
        Dim miple_input As Double
        Dim addr1 As String, addr2 As String, addr3 As String, addr4 As String
        Dim gjanup As Double

        Dim M_bunho As String, M_bpcode As String
        Dim M_ipnum As String, M_ipdate As String, M_rtype As String, M_rpnum As String, M_rmemo As String
        Dim M_oqty As Long, M_ochk As Long, M_his As String, M_datanum As Long
        Dim M_pname As String, M_standard As String, M_qty As Integer, M_danga As Double, M_dcpercent As Double
        Dim M_dcprice As Double, M_amt As Double, M_surtaxchk As String, M_surtax As Double, M_boxqty As Integer, M_ea As Integer, M_memo As String, M_updesc As String, M_Pcode As String
        Dim M_bcode As String
        Dim M_ipseq As String, M_ipcust As String, M_ipware As String

        Dim bld As Boolean

        Dim cstr1 As String, cstr2 As String, cstr3 As String

        Dim k As Integer
        Dim chk_cnt As Integer

        Dim realbcode As String '임시바코드
        Dim rightBcode10 As String

        Dim Label_upcounter As String

        Dim cmpname As String, ceoname As String, addr1ab As String, addr2ab As String, telno1 As String, compsn As String
        Dim usernm As String
        Dim cmpname2 As String, ceoname2 As String, addr1ab2 As String, addr2ab2 As String, telno2 As String, gballan_buy As Double, gballan_sale As Double

        Dim pname As String, standard As String, qty As String, boxqty As String, danga As Double, dcpercent As Double, amt As Double, dcprice As String
        Dim tmpstr As String
        Dim tmpstr25 As String
        Dim upPl As String, upPlqty As String

        Dim pldivchk As Boolean
        Dim gMiamt As Double
        Dim Part As String
        Dim CommaPname As String

        Dim gBaeAmt As Double
        Dim gMiAmt2 As Double
        Dim gBpcode As String

        Dim gSeqNo As Integer
        Dim gIpDate2 As String

        Dim gCurrIpPrice As Double
        Dim gCurrIpDcPrice As Double
        Dim gSeqIpPrice As Double

        Dim gLastIpNum2 As Integer
        Dim gLastMremk As String

        Dim gPtype(2) As Double
        Dim gGtype(2) As String

        Dim pcode_dcprice As Double

        Dim total_buy_price As Double

        Try
            ' Looks up the own company (part = 9). The office code comes from
            ' SelectGongOfficeCode_Opt when that is non-zero, otherwise from g_nOcode.
            query = ""
            query += "SELECT compname, ceoname, addr1, addr2, telno1, compsn "
            query += " FROM customer "
            query += " WHERE part= 9"
            If SelectGongOfficeCode_Opt = 0 Then
                query += " AND code = '" & g_nOcode & "' "
            Else
                query += " AND code = '" & SelectGongOfficeCode_Opt.ToString() & "' "
            End If

            GetSqlReader(query, pRs)
            If Not pRs Is Nothing Then
                ' The result of Read is not checked. With no matching row, the column reads below
                ' throw, and the outer Catch shows the message and ends the printout.
                pRs.Read()

                usernm = g_sUsernm
                cmpname = pRs(0) '회사명
                ceoname = pRs(1) '대표자
                addr1 = pRs(2)
                addr2 = pRs(3)
                telno1 = pRs(4)
                compsn = pRs(5)

                pRs.Close()

            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            ' Reads the trade partner named in txtCcode. Quotes are doubled so a name containing
            ' an apostrophe stays inside the SQL literal, and part <> 9 keeps the own company
            ' record out.
            query = ""
            query += "SELECT compname, ceoname, addr1, addr2,  telno1, curn_baln_buy, curn_baln_sale "
            query += " FROM customer "
            query += " WHERE code= '" & txtCcode.Text.Replace("'", "''") & "'"
            query += " AND part <> 9 "

            GetSqlReader(query, pRs)
            If Not pRs Is Nothing Then
                pRs.Read()

                cmpname2 = pRs(0) '회사명
                ceoname2 = pRs(1) '대표자
                addr1ab2 = pRs(2)
                addr2ab2 = pRs(3)
                telno2 = pRs(4)

                ' The opening balance depends on the side chosen in cbWhere. Index 1 takes
                ' curn_baln_buy minus curn_baln_sale, any other index the reverse. Example: buy
                ' 500,000 and sale 200,000 gives 300,000 at index 1 and -300,000 otherwise.
                If cbWhere.SelectedIndex = 1 Then
                    gMiamt = pRs(5) - pRs(6)
                Else
                    gMiamt = pRs(6) - pRs(5)
                End If

                pRs.Close()

            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            ' The option is a string, so only the exact text "True" turns bold on.
            If OPT_PrtBold = "True" Then
                PrtBold = 1
            Else
                PrtBold = 0
            End If

            ' On failure nothing has been printed yet. Exit Sub still runs the Finally block,
            ' which waits on and closes bp.
            If Not bp.Open(0) Then
                MessageBox.Show("Open Error")
                Exit Sub
            End If

            ' Printer Initialization 
            bp.SetDensity(4)
            ' Density, line spacing and font type are set before any text is sent, so every
            ' following line uses them.
            bp.SetLineSpacing(24)
            bp.RegisterFontType(2)
            ' End printer initialization 

            '// 20130312. 상단 타이틀 사용안함.
            If ChkAT970Prt_Title_Opt = "True" Then
                ' The title uses its own attribute value instead of PrtBold.
                bp.PrintText(m_sPrintTitle & vbCrLf, 58)
            End If
            bp.PrintText(" " & vbCrLf, PrtBold)

            ' The timestamp uses the device clock at print time, formatted like 2024-05-01 14:30.
            If ChkAT970Prt_Time_Opt = "True" Then bp.PrintText("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf, PrtBold)

            ' 	  *******************************************************************************
            ' 	  								○ Print header reciever information
            ' 	  *******************************************************************************

            If ChkAT970Prt_Give_Opt = "True" Then  'Opt20130205

                ' The own company is labelled as receiver when cbWhere is at index 1 and as
                ' supplier otherwise. The partner block below uses the opposite label, so the two
                ' blocks always show opposite roles.
                If cbWhere.SelectedIndex = 1 Then
                    bp.PrintText("================================" & vbCrLf, PrtBold)
                    bp.PrintText("   공급받는자   " & vbCrLf, 8 + PrtBold)
                    bp.PrintText("================================" & vbCrLf, PrtBold)
                    bp.PrintText("공급받는자: " & cmpname & vbCrLf, PrtBold)
                Else
                    bp.PrintText("================================" & vbCrLf, PrtBold)
                    bp.PrintText("   공  급  자   " & vbCrLf, 8 + PrtBold)
                    bp.PrintText("================================" & vbCrLf, PrtBold)
                    bp.PrintText("공  급  자: " & cmpname & vbCrLf, PrtBold)
                End If
                bp.PrintText("사업자  NO: " & compsn & vbCrLf, PrtBold)
                bp.PrintText("대  표  자: " & ceoname & vbCrLf, PrtBold)
                bp.PrintText("담  당  자: " & usernm & vbCrLf, PrtBold)
                bp.PrintText("담당자  HP: " & g_sUserhp & vbCrLf, PrtBold)
                bp.PrintText("주      소: " & addr1 & addr2 & vbCrLf, PrtBold)
                bp.PrintText("전화  번호: " & telno1 & vbCrLf, PrtBold)
            End If 'Opt20130205

            ' Partner block from the second query. It has no business number or contact lines,
            ' unlike the own company block.
            If ChkAT970Prt_Recive_Opt = "True" Then  'Opt20130205

                If cbWhere.SelectedIndex = 1 Then
                    bp.PrintText("================================" & vbCrLf, PrtBold)
                    bp.PrintText("   공  급  자   " & vbCrLf, 8 + PrtBold)
                    bp.PrintText("================================" & vbCrLf, PrtBold)
                    bp.PrintText("공  급  자: " & cmpname2 & vbCrLf, PrtBold)
                Else
                    bp.PrintText("================================" & vbCrLf, PrtBold)
                    bp.PrintText("   공급받는자   " & vbCrLf, 8 + PrtBold)
                    bp.PrintText("================================" & vbCrLf, PrtBold)
                    bp.PrintText("공급받는자: " & cmpname2 & vbCrLf, PrtBold)
                End If
                bp.PrintText("대  표  자: " & ceoname2 & vbCrLf, PrtBold)
                bp.PrintText("주      소: " & addr1ab2 & addr2ab2 & vbCrLf, PrtBold)
                bp.PrintText("전화  번호: " & telno2 & vbCrLf, PrtBold)
            End If 'Opt20130205
            '// 20130312. 그리드에서 나타내는게 이게 아니라?
            bp.PrintText(" " & vbCrLf, PrtBold)
            bp.PrintText("================================" & vbCrLf, PrtBold)

            ' Only the exact table name "sale" gives the sales heading. Any other m_sTblnm prints
            ' the purchase heading.
            If m_sTblnm = "sale" Then
                bp.PrintText("    판    매    " & vbCrLf, 8 + PrtBold)
            Else
                bp.PrintText("    구    매    " & vbCrLf, 8 + PrtBold)
            End If
            bp.PrintText("================================" & vbCrLf, PrtBold)

            ' Each heading line matches one of the up to three lines printed per item below. The
            ' same three options gate both, so the headings and item lines stay aligned.
            If ChkAT970Prt_Sale1_Opt = "True" Then bp.PrintText(" 상품명/규격               단가 " & vbCrLf, PrtBold)
            If ChkAT970Prt_Sale2_Opt = "True" Then bp.PrintText(" 바코드                    할인 " & vbCrLf, PrtBold)
            If ChkAT970Prt_Sale3_Opt = "True" Then bp.PrintText(" 박스/낱개/총수량          금액 " & vbCrLf, PrtBold)
            bp.PrintText("--------------------------------" & vbCrLf, PrtBold)

            '//총계 구하기.
            amt = 0
            ' Totals are reset here and filled only by the item loop. gTotalPrice1 gets positive
            ' amounts, gTotalPrice2 zero and negative ones, and gTotalPriceZero1 every amount.
            gTotalPrice1 = 0
            gTotalPrice2 = 0
            gTotalBuy = 0 '최초매입액
            gTotalSale = 0 '최초매출액
            Dim gTotalBuyCost As Double = 0
            Dim gTotalSaleCost As Double = 0
            Dim gSeqCost As Double '다중적은 금액
            Dim minSeq As Integer
            Dim maxSeq As Integer

            Dim gTotalPriceZero1 As Double = 0
            Dim gTotalPriceZero2 As Double
            Dim g_TaxNoOk As Double
            Dim gTotalHwan As Double = 0

            '박스낱개총수량

            Dim billWatt As Double = 0 '유통전력부담금


            ' These option strings pick one of four item layouts in the loop. The outer test
            ' compares with "False" and the inner one with "True", so any other text takes the
            ' other branch.
            Dim g_sDanga As String = PrintDangaNot_Opt
            Dim g_sQut As String = PrintQutNot_Opt
            Dim g_sChange As String = ""
            Dim g_bMulti As Boolean = False

            Dim nrbox1 As Integer

            nrbox1 = 0
            ' Counts the checked rows for the item count in the subtotal line. The range stops at
            ' m_RowCount - 2, so the row at index m_RowCount - 1 is never read, here or in the
            ' loops below.
            For i = 0 To m_RowCount - 2 Step 1
                If DGTrade(i, 0) = "√" Then
                    nrbox1 = nrbox1 + 1
                End If
            Next i

            Dim qCnt As Integer = 0

            ' Main item loop. It prints the checked rows in grid order and adds their values to
            ' the totals printed after it.
            For i = 0 To m_RowCount - 2 Step 1
                If DGTrade(i, 0) = "√" Then
                    ' The grid layout depends on the same test used later for the deposit lookup.
                    ' For "sale" with g_DBver at "002" or above, column 1 holds the sequence
                    ' number and every other column sits one index higher (else branch). The
                    ' comparison is between strings, so "001" < "002" holds.
                    If Not m_sTblnm = "sale" Or g_DBver < "002" Then
                        If PrintBarcodeNot_Opt = "True" Then
                            '상품명/비코드바
                            realbcode = ""
                        Else
                            ' Column 11 holds the product code here. PcodeToBcode turns it into
                            ' the printed barcode, and the PrintBarcodeNot_Opt option leaves the
                            ' barcode field blank.
                            realbcode = PcodeToBcode(DGTrade(i, 11).ToString())
                        End If

                        ' Left fields are cut to width 19 so that, with a 13-wide right field,
                        ' each line fills exactly 32 characters, the width of the rule lines.
                        Label_upcounter = ModString.HLeft(realbcode, 19, False)

                        ' Builds the quantity field as col3/col4/col5 with thousands commas
                        ' removed. For example "2", "6" and "1,206" become "2/6/1206".
                        tmpstr25 = ModString.HLeft(DGTrade(i, 3).ToString().Replace(",", "") & "/" & _
                        DGTrade(i, 4).ToString().Replace(",", "") & "/" & _
                        DGTrade(i, 5).ToString().Replace(",", ""), 19, False)

                        '// 단가
                        danga = Trim(DGTrade(i, 6).ToString().Replace(",", ""))
                        ' The Trim results go into Double variables by implicit conversion. A
                        ' blank or non-numeric cell throws, and the outer Catch shows the message
                        ' and ends the printout.
                        dcpercent = Trim(DGTrade(i, 7).ToString().Replace(",", ""))

                        amt = Trim(DGTrade(i, 8).ToString().Replace(",", ""))

                        '// 20130207. 흰 웬? 다른부분을 건들이기보단 여기하단에서 고조져야..
                        If cbWhere.SelectedIndex = 0 Then
                            ' At cbWhere index 0 the discount column is always printed as 0,
                            ' whatever the grid holds.
                            dcpercent = 0.0
                        End If

                        ' A zero amount falls into gTotalPrice2 but does not change it. Returns
                        ' are expected as negative amounts, so gTotalPrice2 normally prints as a
                        ' negative figure.
                        If amt > 0 Then
                            gTotalPrice1 = gTotalPrice1 + amt
                        Else
                            gTotalPrice2 = gTotalPrice2 + amt
                        End If
                        gTotalPriceZero1 = gTotalPriceZero1 + amt

                        ' Commas are removed before Val because Val stops at the first non-numeric
                        ' character. Val("1,200") gives 1, while Val("1200") gives 1200.
                        gTotalHwan = gTotalHwan + Val(DGTrade(i, 14).ToString().Replace(",", ""))
                        g_sChange = DGTrade(i, 14)

                        ' An empty or "0" value in column 14 sends the row's column-13 value to
                        ' gTotalBuy/gTotalSale, which are printed as the exempt supply value. Any
                        ' other value sends it to the *Cost pair, printed as the taxable supply
                        ' value. The quantity sign chooses between each pair.
                        If g_sChange = "" Or g_sChange = "0" Then
                            If Val(DGTrade(i, 5).ToString().Replace(",", "")) >= 0 Then
                                gTotalBuy = gTotalBuy + Val(DGTrade(i, 13).ToString().Replace(",", ""))
                            Else
                                gTotalSale = gTotalSale + Val(DGTrade(i, 13).ToString().Replace(",", ""))
                            End If

                            ' When ChkStarOpt is "True" (its default), rows in the first group get
                            ' a leading "*" on the product name.
                            If GetOptionValue("ChkStarOpt", "True") = "True" Then
                                pname = "*" & DGTrade(i, 1)
                            Else
                                pname = DGTrade(i, 1)
                            End If
                        Else
                            If Val(DGTrade(i, 5).ToString().Replace(",", "")) >= 0 Then
                                gTotalBuyCost = gTotalBuyCost + Val(DGTrade(i, 13).ToString().Replace(",", ""))
                            Else
                                gTotalSaleCost = gTotalSaleCost + Val(DGTrade(i, 13).ToString().Replace(",", ""))
                            End If

                            pname = DGTrade(i, 1)
                        End If

                        ''//20170607 품명을 한줄로...

                        If PrintNormNot_Opt = True Then
                            '// 완료
                        Else
                            ' Unless PrintNormNot_Opt is set, the specification in column 2 is
                            ' appended as name/spec before the 19-width cut, so a long name can
                            ' push the spec off the line.
                            pname = pname & "/" & DGTrade(i, 2)
                        End If

                        pname = ModString.HLeft(pname, 19, False)

                        If g_sDanga = "False" Then
                            If g_sQut = "False" Then
                                ' The layout with price and quantity has three lines of 19 + 13
                                ' characters: name with price, barcode with discount, quantities
                                ' with amount. Numbers use #,##0.###, so 1234.5 prints as
                                ' "1,234.5".
                                If ChkAT970Prt_Sale1_Opt = "True" Then bp.PrintText(pname & Format(danga, "#,##0.###").PadLeft(13) & vbCrLf, PrtBold)
                                If ChkAT970Prt_Sale2_Opt = "True" Then bp.PrintText(Label_upcounter & Format(dcpercent, "#,##0.###").PadLeft(13) & vbCrLf, PrtBold)
                                If ChkAT970Prt_Sale3_Opt = "True" Then bp.PrintText(tmpstr25 & Format(amt, "#,##0.###").PadLeft(13) & vbCrLf, PrtBold)
                            Else
                                If ChkAT970Prt_Sale1_Opt = "True" Then bp.PrintText(pname & Format(danga, "#,##0.###").PadLeft(13) & vbCrLf, PrtBold)
                                If ChkAT970Prt_Sale2_Opt = "True" Then bp.PrintText(Label_upcounter & Format(dcpercent, "#,##0.###").PadLeft(13) & vbCrLf, PrtBold)
                                ' With quantities hidden, the amount alone is right-aligned across
                                ' the full 32 columns.
                                If ChkAT970Prt_Sale3_Opt = "True" Then bp.PrintText(Format(amt, "#,##0.###").PadLeft(32) & vbCrLf, PrtBold)
                            End If
                        Else
                            If g_sQut = "True" Then
                                ' With prices hidden, the name line carries no price. The inner
                                ' test chooses whether the quantity field comes before the amount.
                                If ChkAT970Prt_Sale1_Opt = "True" Then bp.PrintText(pname & vbCrLf, PrtBold)
                                If ChkAT970Prt_Sale2_Opt = "True" Then bp.PrintText(Label_upcounter & Format(dcpercent, "#,##0.###").PadLeft(13) & vbCrLf, PrtBold)
                                If ChkAT970Prt_Sale3_Opt = "True" Then bp.PrintText(Format(amt, "#,##0.###").PadLeft(32) & vbCrLf, PrtBold)
                            Else
                                If ChkAT970Prt_Sale1_Opt = "True" Then bp.PrintText(pname & vbCrLf, PrtBold)
                                If ChkAT970Prt_Sale2_Opt = "True" Then bp.PrintText(Label_upcounter & Format(dcpercent, "#,##0.###").PadLeft(13) & vbCrLf, PrtBold)
                                If ChkAT970Prt_Sale3_Opt = "True" Then bp.PrintText(tmpstr25 & Format(amt, "#,##0.###").PadLeft(13) & vbCrLf, PrtBold)
                            End If
                        End If

                        ' Optional rule after each item, in addition to the fixed rules around the
                        ' list.
                        If PrintDivLine_Opt = "True" Then bp.PrintText("--------------------------------" & vbCrLf, PrtBold)

                        qCnt = qCnt + 1
                        If m_bPrintSpaceLine Then
                            ' qCnt counts printed items, so with m_bPrintSpaceLine set an empty
                            ' line follows every tenth item, after items 10, 20 and so on.
                            If qCnt Mod 10 = 0 Then bp.PrintText(vbCrLf, PrtBold)
                        End If
                    Else
                        If PrintBarcodeNot_Opt = "True" Then
                            '상품명/비코드바
                            realbcode = ""
                        Else
                            ' Sequence-numbered grid: every column read below is one index higher
                            ' than in the first branch. The product code sits in column 12, the
                            ' quantities in 4 to 6, and price, discount and amount in 7 to 9.
                            realbcode = PcodeToBcode(DGTrade(i, 12).ToString())
                        End If

                        Label_upcounter = ModString.HLeft(realbcode, 19, False)

                        ' Same quantity field as the first branch, built from columns 4/5/6.
                        tmpstr25 = ModString.HLeft(DGTrade(i, 4).ToString().Replace(",", "") & "/" & _
                        DGTrade(i, 5).ToString().Replace(",", "") & "/" & _
                        DGTrade(i, 6).ToString().Replace(",", ""), 19, False)


                        '// 단가
                        danga = Trim(DGTrade(i, 7).ToString().Replace(",", ""))
                        dcpercent = Trim(DGTrade(i, 8).ToString().Replace(",", ""))

                        amt = Trim(DGTrade(i, 9).ToString().Replace(",", ""))

                        '// 20130207. 흰 웬? 다른부분을 건들이기보단 여기하단에서 고조져야..
                        If cbWhere.SelectedIndex = 0 Then
                            dcpercent = 0.0
                        End If

                        If amt > 0 Then
                            gTotalPrice1 = gTotalPrice1 + amt
                        Else
                            gTotalPrice2 = gTotalPrice2 + amt
                        End If
                        gTotalPriceZero1 = gTotalPriceZero1 + amt

                        ' Column 15 is summed into billWatt here, where the first branch sums
                        ' column 14 into gTotalHwan. Both totals feed the same VAT line, so a row
                        ' adds to only one of them.
                        billWatt = billWatt + Val(DGTrade(i, 15).ToString().Replace(",", ""))
                        g_sChange = DGTrade(i, 15)

                        ' Same grouping as the first branch, one column later. Column 15 decides
                        ' the group, column 14 is the value summed, and column 6 gives the
                        ' quantity sign.
                        If g_sChange = "" Or g_sChange = "0" Then
                            If Val(DGTrade(i, 6).ToString().Replace(",", "")) >= 0 Then
                                gTotalBuy = gTotalBuy + Val(DGTrade(i, 14).ToString().Replace(",", ""))
                            Else
                                gTotalSale = gTotalSale + Val(DGTrade(i, 14).ToString().Replace(",", ""))
                            End If

                            If GetOptionValue("ChkStarOpt", "True") = "True" Then
                                pname = "*" & DGTrade(i, 2)
                            Else
                                pname = DGTrade(i, 2)
                            End If
                        Else
                            If Val(DGTrade(i, 6).ToString().Replace(",", "")) >= 0 Then
                                gTotalBuyCost = gTotalBuyCost + Val(DGTrade(i, 14).ToString().Replace(",", ""))
                            Else
                                gTotalSaleCost = gTotalSaleCost + Val(DGTrade(i, 14).ToString().Replace(",", ""))
                            End If
                            pname = DGTrade(i, 2)
                        End If

                        ''//20170607 품명을 한줄로...

                        If PrintNormNot_Opt = True Then
                            '// 완료
                        Else
                            pname = pname & "/" & DGTrade(i, 3)
                        End If

                        pname = ModString.HLeft(pname, 19, False)

                        If g_sDanga = "False" Then
                            If g_sQut = "False" Then
                                If ChkAT970Prt_Sale1_Opt = "True" Then bp.PrintText(pname & Format(danga, "#,##0.###").PadLeft(13) & vbCrLf, PrtBold)
                                If ChkAT970Prt_Sale2_Opt = "True" Then bp.PrintText(Label_upcounter & Format(dcpercent, "#,##0.###").PadLeft(13) & vbCrLf, PrtBold)
                                If ChkAT970Prt_Sale3_Opt = "True" Then bp.PrintText(tmpstr25 & Format(amt, "#,##0.###").PadLeft(13) & vbCrLf, PrtBold)
                            Else
                                If ChkAT970Prt_Sale1_Opt = "True" Then bp.PrintText(pname & Format(danga, "#,##0.###").PadLeft(13) & vbCrLf, PrtBold)
                                If ChkAT970Prt_Sale2_Opt = "True" Then bp.PrintText(Label_upcounter & Format(dcpercent, "#,##0.###").PadLeft(13) & vbCrLf, PrtBold)
                                If ChkAT970Prt_Sale3_Opt = "True" Then bp.PrintText(Format(amt, "#,##0.###").PadLeft(32) & vbCrLf, PrtBold)
                            End If
                        Else
                            If g_sQut = "True" Then
                                If ChkAT970Prt_Sale1_Opt = "True" Then bp.PrintText(pname & vbCrLf, PrtBold)
                                If ChkAT970Prt_Sale2_Opt = "True" Then bp.PrintText(Label_upcounter & Format(dcpercent, "#,##0.###").PadLeft(13) & vbCrLf, PrtBold)
                                If ChkAT970Prt_Sale3_Opt = "True" Then bp.PrintText(Format(amt, "#,##0.###").PadLeft(32) & vbCrLf, PrtBold)
                            Else
                                If ChkAT970Prt_Sale1_Opt = "True" Then bp.PrintText(pname & vbCrLf, PrtBold)
                                If ChkAT970Prt_Sale2_Opt = "True" Then bp.PrintText(Label_upcounter & Format(dcpercent, "#,##0.###").PadLeft(13) & vbCrLf, PrtBold)
                                If ChkAT970Prt_Sale3_Opt = "True" Then bp.PrintText(tmpstr25 & Format(amt, "#,##0.###").PadLeft(13) & vbCrLf, PrtBold)
                            End If
                        End If

                        If PrintDivLine_Opt = "True" Then bp.PrintText("--------------------------------" & vbCrLf, PrtBold)

                        qCnt = qCnt + 1
                        If m_bPrintSpaceLine Then
                            If qCnt Mod 10 = 0 Then bp.PrintText(vbCrLf, PrtBold)
                        End If
                    End If
                End If
            Next i

            ' The subtotal counts every checked row (nrbox1) and sums all their amounts. Both the
            ' positive and the zero-or-negative amounts are included.
            bp.PrintText("--------------------------------" & vbCrLf, PrtBold)
            bp.PrintText("소계(품목수량:" & nrbox1.ToString().PadLeft(2) & "건):" & Format(gTotalPriceZero1, "#,##0.###").PadLeft(12) & vbCrLf, PrtBold)
            bp.PrintText("================================" & vbCrLf, PrtBold)
            If ChkAT970Prt_BuyT1_Opt = "True" Then
                If m_sTblnm = "sale" Then
                    ' The normal and return lines show the positive and the non-positive part of
                    ' the subtotal. Their sum always equals gTotalPriceZero1.
                    bp.PrintText("정상매출액: " & Format(gTotalPrice1, "#,##0.###").PadLeft(20) & vbCrLf, PrtBold)
                Else
                    bp.PrintText("정상매입액: " & Format(gTotalPrice1, "#,##0.###").PadLeft(20) & vbCrLf, PrtBold)
                End If
            End If

            If ChkAT970Prt_BuyT2_Opt = "True" Then
                If m_sTblnm = "sale" Then
                    bp.PrintText("반품매출액: " & Format(gTotalPrice2, "#,##0.###").PadLeft(20) & vbCrLf, PrtBold)
                Else
                    bp.PrintText("반품매입액: " & Format(gTotalPrice2, "#,##0.###").PadLeft(20) & vbCrLf, PrtBold)
                End If
            End If
            bp.PrintText("--------------------------------" & vbCrLf, PrtBold)


            If GetOptionValue("ChkHideAmt", "False") = "True" Then
                ' The three tax lines print only when ChkHideAmt is "True". The VAT line adds the
                ' column-14 sum of the first layout and the column-15 sum of the second.
                bp.PrintText("과세  공급가액: " & Format(gTotalBuyCost + gTotalSaleCost, "#,##0.###").PadLeft(16) & vbCrLf, PrtBold)
                bp.PrintText("부    가    세: " & Format(gTotalHwan + billWatt, "#,##0.###").PadLeft(16) & vbCrLf, PrtBold)
                bp.PrintText("면세  공급가액: " & Format(gTotalBuy + gTotalSale, "#,##0.###").PadLeft(16) & vbCrLf, PrtBold)
            End If

            If ChkAT970Prt_Total_Opt = "True" Then  'Opt20130205
                ' The grand total is printed with attribute 8 alone, so PrtBold has no effect on
                ' it.
                bp.PrintText("합계: " & Format(gTotalPriceZero1, "#,##0.###").PadLeft(10) & vbCrLf, 8)
            End If
            bp.PrintText(" " & vbCrLf, PrtBold)

            '전체년월일
            If m_sTblnm = "sale" And g_DBver >= "002" Then
                ' The seeds Integer.MaxValue and 0 are replaced by the first checked sequence, so
                ' minSeq and maxSeq hold the lowest and highest checked sequence. With none
                ' checked they are 99 and 0.
                minSeq = Integer.MaxValue
                maxSeq = 0

                ' Scans the same checked rows as the item loop. It reads the sequence from column
                ' 1, which holds it only in this sale/"002" layout.
                For i = 0 To m_RowCount - 2 Step 1
                    If DGTrade(i, 0) = "√" Then
                        '//거래처선택후 전체정산인경우에만 적용,체크된것의 더낮은 순번,높은순번을 찾는다.
                        If minSeq > Val(DGTrade(i, 1)) Then
                            minSeq = Val(DGTrade(i, 1))
                        End If
                        If maxSeq < Val(DGTrade(i, 1)) Then
                            maxSeq = Val(DGTrade(i, 1))
                        End If
                    End If
                Next
                If minSeq = Integer.MaxValue Then minSeq = 99

                Try
                    ' Sums the partner's sales with a sequence below the lowest checked one, i.e.
                    ' trades before the printed ones. With none checked, minSeq is 99.
                    query = ""
                    query += "SELECT sum(total) as total "
                    query += " FROM sale "
                    query += " WHERE ccode = '" & txtCcode.Text.Replace("'", "''") & "'"
                    query += " AND seq < " & minSeq

                    GetSqlReader(query, pRs)
                    If Not pRs Is Nothing Then
                        ' The aggregate returns one row. Over zero matching sales SUM gives NULL,
                        ' whose ToString is empty, and Val of that is 0, so gSeqCost becomes 0
                        ' rather than failing.
                        Do While pRs.Read()
                            gSeqCost = Val(pRs("total").ToString())
                        Loop
                    Else
                        '// 입금액이 존재하지 않음.
                        gSeqCost = 0
                    End If
                Catch ex As Exception
                    ' A failure here is only shown. gSeqCost keeps its last value and printing
                    ' continues with the deposit section.
                    MessageBox.Show(ex.Message)
                Finally
                    If Not pRs Is Nothing Then pRs.Close()
                End Try
            End If

            gCurrIpPrice = 0
            gCurrIpDcPrice = 0

            ' gCurrIpPrice and gCurrIpDcPrice were zeroed just above and are passed to every
            ' lookup. Whatever the called function leaves in them is printed as this deposit and
            ' discount.
            If CBool(GetOptionValue("ChkSeqInputPrice", "True")) Then
                If Not m_sTblnm = "sale" Or g_DBver < "002" Then
                    ' The sequence-based lookups are reached only under the same sale/"002" test
                    ' that computed minSeq and maxSeq. Other documents never use those values.
                    gIpPrice = NowInputPrice2(txtCcode.Text, gCurrIpPrice, gCurrIpDcPrice)
                Else
                    '// sale, 00002 거래번호 권한.
                    gSeqIpPrice = NowInputPriceSeq(txtCcode.Text, minSeq, gCurrIpPrice, gCurrIpDcPrice)
                    '//20180301. 다중선택 정산.
                    If minSeq <> maxSeq And minSeq < maxSeq Then
                        ' The condition reduces to minSeq < maxSeq. Several distinct checked
                        ' sequences take the range lookup, and a single sequence, or none (99 and
                        ' 0), takes the single-sequence lookup.
                        gIpPrice = NowInputPriceSeqMulti(txtCcode.Text, minSeq, maxSeq, gCurrIpPrice, gCurrIpDcPrice)
                    Else
                        gIpPrice = NowInputPriceSeqNow(txtCcode.Text, minSeq, gCurrIpPrice, gCurrIpDcPrice)
                    End If
                End If
            Else
                gIpPrice = NowInputPrice2(txtCcode.Text, gCurrIpPrice, gCurrIpDcPrice)
            End If
            ' The deposit and balance block prints for every sales document. Purchase documents
            ' get it only when ChkMibulUse is "True".
            If m_sTblnm = "sale" Or GetOptionValue("ChkMibulUse", "False") = "True" Then

                bp.PrintText("--------------------------------" & vbCrLf, PrtBold)

                If ChkAT970Prt_Remo_Opt = "True" Then  'Opt20130205
                    ' The first two lines show the deposit and discount filled in by the lookup.
                    ' The third shows the total the lookup returned.
                    bp.PrintText("    입금액: " & Format(gCurrIpPrice, "#,##0.###").PadLeft(20) & vbCrLf, PrtBold)
                    bp.PrintText("    할인액: " & Format(gCurrIpDcPrice, "#,##0.###").PadLeft(20) & vbCrLf, PrtBold)
                    bp.PrintText("  총입금액: " & Format(gIpPrice, "#,##0.###").PadLeft(20) & vbCrLf, PrtBold)
                End If 'Opt20130205

                If ChkAT970Prt_Omisu_Opt = "True" Then  'Opt20130205
                    If Not m_sTblnm = "sale" Or g_DBver < "002" Then

                        If cbWhere.SelectedIndex = 1 Then
                            bp.PrintText("전  미불액: " & Format(gMiamt, "#,##0.###").PadLeft(20) & vbCrLf, PrtBold)
                        Else
                            bp.PrintText("전  미수액: " & Format(gMiamt, "#,##0.###").PadLeft(20) & vbCrLf, PrtBold)
                        End If

                    Else
                        ' For sequence-numbered sales, the previous balance adds earlier sales and
                        ' subtracts earlier deposits. Example: 100,000 + 30,000 - 20,000 prints
                        ' 110,000. The label is always receivable here, regardless of cbWhere.
                        bp.PrintText("전  미수액: " & Format(gMiamt + gSeqCost - gSeqIpPrice, "#,##0.###").PadLeft(20) & vbCrLf, PrtBold)
                    End If
                End If 'Opt20130205

                If ChkAT970Prt_Nmisu_Opt = "True" Then  'Opt20130205
                    If Not m_sTblnm = "sale" Or g_DBver < "002" Then
                        ' New balance = subtotal + previous balance - total deposit. Example:
                        ' 50,000 + 20,000 - 30,000 = 40,000. The sequence case also adds gSeqCost
                        ' - gSeqIpPrice, matching the previous-balance line above.
                        gjanup = gTotalPriceZero1 + gMiamt - gIpPrice
                    Else
                        gjanup = gTotalPriceZero1 + gMiamt - gIpPrice + gSeqCost - gSeqIpPrice
                    End If
                    If cbWhere.SelectedIndex = 1 Then
                        bp.PrintText("현  미불액: " & Format(gjanup, "#,##0.###").PadLeft(20) & vbCrLf, PrtBold)
                    Else
                        bp.PrintText("현  미수액: " & Format(gjanup, "#,##0.###").PadLeft(20) & vbCrLf, PrtBold)
                    End If
                End If 'Opt20130205

                If ChkAT970Prt_Bank_Opt = "True" Then 'Opt20130205
                    ' The account number is read from the stored options at print time. When it is
                    ' unset, the line prints with no number after the label.
                    gAccount = GetOptionValue("AccountNum", "")
                    bp.PrintText("계좌  번호: " & gAccount & vbCrLf, PrtBold)
                End If 'Opt20130205

            End If

            '//==============================================================//
            '// 메모를 출력합니다.
            '//==============================================================//
            If ChkAT970Prt_Memo_Opt = "True" Then 'Opt20130205
                bp.PrintText("================================" & vbCrLf, PrtBold)

                ' The memo text comes from PrintMemo_Opt and is sent as one string. Any wrapping
                ' is left to the printer.
                bp.PrintText(PrintMemo_Opt & vbCrLf, PrtBold)
            End If 'Opt20130205
            '//===========================================================
            '// 사인.
            If ChkAT970Prt_Sign_Opt = "True" Then 'Opt20130205

                bp.PrintText("================================" & vbCrLf, PrtBold)
                bp.PrintText(vbCrLf, PrtBold)
                ' Like the grand total, the signature label uses attribute 8 without PrtBold.
                bp.PrintText("서명 : " & vbCrLf, 8)
                bp.PrintText(vbCrLf, PrtBold)
                bp.PrintText("================================" & vbCrLf, PrtBold)
            End If 'Opt20130205

            ' The loop runs from 0 to Val(OPT_PrtBlank) inclusive, so a setting of "3" feeds 4
            ' empty lines, and an empty or non-numeric setting still feeds 1.
            For ii = 0 To Val(OPT_PrtBlank) Step 1
                bp.PrintText(vbCrLf, 0)
            Next ii

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If Not pRs Is Nothing Then pRs.Close()
            ' Runs on every exit, including the early Exit Sub paths before bp.Open. Waiting
            ' before Close keeps buffered lines from being cut off when the port is released.
            bp.WaitUntilPrintEnd()
            bp.Close()
        End Try

    End Sub


End Class
