' Prints the checked rows of the trade grid for one customer to the printer as a ledger slip. It
' first reads the office's own row (part 9) and the customer's row from the local SQL CE customer
' table. If either is missing, it stops with a message before the printer is opened. It then
' writes, in a fixed order, an optional title, time, supplier and recipient blocks, item lines
' with a sales or purchase subtotal, a separate returns block for negative quantities, balance
' lines, a memo and a signature area, each block gated by an option string equal to "True".
' m_sTblnm and g_DBver choose between two grid column layouts and between plain and seq-based
' balance helpers, and txtCcode.Text selects the customer for every query. The printer is opened
' once, written to in sequence and waited on, then closed in each outcome, with the Finally block
' closing it and the reader if an exception cuts the run short.
Imports bbpdaapi
Imports System.Data.SqlServerCe
Imports System.Drawing.Color
Imports TORLAREX.ModString
Imports TORLAREX.ModInterface

Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form


#Region "금일 데이터 로드"

'-------------------------------------------------------------------------------------------------------
' STM7700 금일 거래원장 출력 => 바코드 프린터
'-------------------------------------------------------------------------------------------------------

    
    ''' <summary>
    ''' Prt_STM7700_Big
    ''' </summary>
    Private Sub Prt_STM7700_Big()

        ' One reader variable serves all three queries; each successful read closes it before the
        ' next query. Because Exit Sub inside Try still runs Finally, an early exit after a failed
        ' Read leaves the reader to be closed there.
        Dim rdr_gong As SqlCeDataReader = Nothing

        Dim sGongupsaname As String
        Dim sGongupjaname As String
        Dim sGongupjaaddr1 As String
        Dim sGongupjaaddr2 As String
        Dim sGongupjaname2 As String
        Dim sGongupjatelno As String
        Dim sGongupjasano As String

        Dim sGongyangjaname As String
        Dim sGongyangjaceo As String
        Dim sGongyangjaaddr1 As String
        Dim sGongyangjaaddr2 As String
        Dim sGongyangjaname2 As String
        Dim sGongyangjatelno As String
        Dim sGongyangjasano As String

        Dim sCcodeName As String
        Dim gcugbun As String = ""

        Dim szBarCode As String = ""
        Dim arrByte(2) As Byte

        Dim iRowCnt As Integer
        Dim iRow As Integer
        Dim iRowMin As Integer
        Dim iRowMax As Integer

        ' aJangbuTotalDB is the customer's stored balance and aJangbuSeqDB the sum of sale totals
        ' below the lowest checked seq. aUiSeqInput and aUiNowInput hold the amounts returned by
        ' the NowInputPrice helpers; the balance lines near the end combine them with the
        ' subtotals.
        Dim aJangbuTotalDB As Double
        Dim aJangbuSeqDB As Double
        Dim aUiSeqInput As Double
        Dim aUiNowInput As Double
        ' aUiJangbuSum is the amount of one item line; aUiNowinput3 sums the lines with zero or
        ' positive quantity and aUiJangbuTotal the lines with negative quantity.
        Dim aUiNowinput3 As Double
        Dim aUiJangbuSum As Double
        Dim aUiJangbuTotal As Double
        ' aUiStatus counts the item lines printed in the current block and is shown in each
        ' subtotal as the number of cases; it is reset between the sales and returns blocks.
        Dim aUiStatus As Integer

        Dim aUiID As Double
        Dim aUiPrice As Double
        Dim aUcBackup_SpecialSign() As Byte

        Dim bhelp As Long
        Dim arrList_helpbtn As String


        Dim arrMenu As String

        Dim sName As String
        Dim sStandard As String
        Dim sSize As String
        Dim sCash As String
        Dim sSu As String
        Dim sBarCode As String
        Dim lQuantity As Object
        Dim sPrice As String
        Dim sAccountNum As String

        Dim i As Integer
        Dim j As Integer

        Dim s_ssname As String
        Dim s_ceoname As String
        Dim s_saupnum As String

        Dim iPrtResult As Integer
        ' bPrtOpen is True only between PrinterOpen and the completion wait, so the Finally block
        ' closes the printer only when an exception interrupts printing; the normal path closes it
        ' itself after clearing the flag.
        Dim bPrtOpen As Boolean = False

        Dim sBlank As String
        Dim sCurnCode As String
        Dim dCurnRate As Double

        Dim sSql As String

        Try
            '-------------------------------------------
            ' 거래원장 기본 정보
            '-------------------------------------------
            sSql = ""
            ' Rows with part = 9 are read as the issuing office, whose name, representative,
            ' address, phone and business number fill the first party block.
            sSql = sSql & " SELECT compname, ceoname, addr1, addr2, telno1, compsn  "
            sSql = sSql & " FROM customer "
            sSql = sSql & " WHERE part = 9"

            ' An option value of 0 means no office was chosen, so the logged-in code g_nOcode is
            ' used; any other value is used as the office code itself.
            If SelectGongOfficeCode_Opt = 0 Then
                sSql = sSql & " AND code = '" & g_nOcode & "' "
            Else
                sSql = sSql & " AND code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If

            GetSqlReader(sSql, rdr_gong)

            If Not rdr_gong Is Nothing AndAlso rdr_gong.Read() Then
                ' The contact name printed in the first block comes from the global g_sUsernm, not
                ' from the customer table.
                sGongyangjaname2 = g_sUsernm
                sGongyangjaname = CStr(rdr_gong(0))
                sGongyangjaceo = CStr(rdr_gong(1))
                sGongyangjaaddr1 = CStr(rdr_gong(2))
                sGongyangjaaddr2 = CStr(rdr_gong(3))
                sGongyangjatelno = CStr(rdr_gong(4))
                sGongyangjasano = CStr(rdr_gong(5))
                rdr_gong.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            sSql = ""
            sSql = sSql & "SELECT compname, ceoname, addr1, addr2,  telno1, curn_baln_buy, curn_baln_sale "
            sSql = sSql & " FROM customer "
            ' Single quotes in the typed code are doubled so the code stays inside the SQL string
            ' literal; part <> 9 keeps an office row from matching as the customer.
            sSql = sSql & " WHERE code= '" & txtCcode.Text.Replace("'", "''") & "'"
            sSql = sSql & " AND part <> 9 "

            GetSqlReader(sSql, rdr_gong)

            If Not rdr_gong Is Nothing AndAlso rdr_gong.Read() Then
                sGongupsaname = CStr(rdr_gong(0))
                sGongupjaname = CStr(rdr_gong(1))
                sGongupjaaddr1 = CStr(rdr_gong(2))
                sGongupjaaddr2 = CStr(rdr_gong(3))
                sGongupjatelno = CStr(rdr_gong(4))

                ' The stored balance is curn_baln_sale minus curn_baln_buy, columns 6 and 5 of the
                ' select list; curn_baln_sale 120,000 and curn_baln_buy 20,000 give 100,000.
                aJangbuTotalDB = rdr_gong(6) - rdr_gong(5)
                rdr_gong.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            ' bhelp holds one of two PrintFont values and is added to 2000 in each PrinterSetBold
            ' call, so this option decides emphasis for the recipient block and for everything
            ' from the table heading on.
            If OPT_PrtBold = "True" Then
                bhelp = PrintFont.한글강조선택
            Else
                bhelp = PrintFont.한글강조해제
            End If

            ' The flag is raised right after opening so that any failure from here on reaches the
            ' Finally block, which then closes the printer.
            PrinterControl.PrinterOpen()
            bPrtOpen = True
            PrinterControl.PrinterSetBarCodeHeight(50)
            PrinterControl.PrinterSetBarCodeWidth(2211)
            PrinterControl.PrinterSetBarcodeText(2222)

            ' Font language 2013 is set for the whole slip and switched to 2012 after the
            ' completion wait.
            PrinterControl.PrinterSetFontLang(2013)

            PrinterControl.PrinterSetSpacingLine(50)


            'TITLE Print--------------------------------------
            If ChkAT970Prt_Title_Opt = "True" Then
                PrinterControl.PrinterSetFont(2000, 2000, 2000, 2000, 2003)
                PrinterControl.PrinterSetFontSize(2004, 2005)

                PrinterControl.PrinterSetAlign(2101)
                PrinterControl.PrinterPrint(m_sPrintTitle & vbCrLf)
            End If
            ' This line feed runs whether or not the title is printed.
            PrinterControl.PrinterLineFeed(1)

            '시간
            If ChkAT970Prt_Time_Opt = "True" Then
                PrinterControl.PrinterSetFont(2000, 2000, 2000, 2000, 2000)
                PrinterControl.PrinterSetFontSize(2000, 2000)

                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterLineFeed(1)


                PrinterControl.PrinterPrint("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf)
            End If

            'Print Customer Gongup Info---------------------------
            If ChkAT970Prt_Give_Opt = "True" Then

                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("================================" & vbCrLf)

                ' cbWhere index 1 swaps the roles: the office is labelled as recipient here and
                ' the customer as supplier in the next block; any other index keeps the office as
                ' supplier, so the two blocks always carry opposite labels.
                If cbWhere.SelectedIndex = 1 Then
                    PrinterControl.PrinterSetFontSize(2004, 2000)
                    PrinterControl.PrinterSetAlign(2101)
                    PrinterControl.PrinterPrint("공급받는자" & vbCrLf)

                    ' Each heading uses size 2004 and alignment 2101, then the body lines go back
                    ' to 2000 and 2100; every block ends on the 2000/2100 pair, so the next block
                    ' starts from it.
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공급받는자: " & sGongyangjaname & vbCrLf)
                Else
                    PrinterControl.PrinterSetFontSize(2004, 2000)
                    PrinterControl.PrinterSetAlign(2101)
                    PrinterControl.PrinterPrint("공  급  자" & vbCrLf)

                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공  급  자: " & sGongyangjaname & vbCrLf)
                End If
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("사업자  NO: " & sGongyangjasano & vbCrLf)
                PrinterControl.PrinterPrint("대  표  자: " & sGongyangjaceo & vbCrLf)
                PrinterControl.PrinterPrint("담  당  자: " & sGongyangjaname2 & vbCrLf)
                ' The handset number comes from the global g_sUserhp, like the contact name above.
                PrinterControl.PrinterPrint("담당자  HP: " & g_sUserhp & vbCrLf)
                ' Both address parts are joined with no separator, so any space between them must
                ' already be in the stored text.
                PrinterControl.PrinterPrint("주      소: " & sGongyangjaaddr1 & sGongyangjaaddr2 & vbCrLf)
                PrinterControl.PrinterPrint("전화  번호: " & sGongyangjatelno & vbCrLf)

            End If

            '받는 거래처
            If ChkAT970Prt_Recive_Opt = "True" Then

                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                ' Bold set here is not reset at the end of the block; the table heading sets it
                ' again, so bold applies from the table heading on even when this block is
                ' skipped.
                PrinterControl.PrinterSetBold(2000 + bhelp)
                PrinterControl.PrinterPrint("================================" & vbCrLf)

                PrinterControl.PrinterSetFontSize(2004, 2000)
                PrinterControl.PrinterSetAlign(2101)
                If cbWhere.SelectedIndex = 1 Then
                    PrinterControl.PrinterSetFontSize(2004, 2000)
                    PrinterControl.PrinterSetAlign(2101)
                    PrinterControl.PrinterPrint("공  급  자" & vbCrLf)

                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공  급  자: " & sGongupsaname & vbCrLf)
                Else
                    PrinterControl.PrinterSetFontSize(2004, 2000)
                    PrinterControl.PrinterSetAlign(2101)
                    PrinterControl.PrinterPrint("공급받는자" & vbCrLf)

                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & vbCrLf)
                    PrinterControl.PrinterPrint("공급받는자: " & sGongupsaname & vbCrLf)
                End If
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("대  표  자: " & sGongupjaname & vbCrLf)
                PrinterControl.PrinterPrint("주      소: " & sGongupjaaddr1 & sGongupjaaddr2 & vbCrLf)
                PrinterControl.PrinterPrint("전화  번호: " & sGongupjatelno & vbCrLf)

            End If

            'TABLE NAME Print --판매/구매--------------------------
            PrinterControl.PrinterSetFontSize(2000, 2000)

            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterSetBold(2000 + bhelp)
            PrinterControl.PrinterPrint("================================" & vbCrLf)

            PrinterControl.PrinterSetFontSize(2004, 2000)

            PrinterControl.PrinterSetAlign(2101)

            ' Any m_sTblnm other than "sale" prints as purchase; the same test picks the subtotal
            ' label and, together with g_DBver, the grid layout.
            If m_sTblnm = "sale" Then
                PrinterControl.PrinterPrint("판     매" & vbCrLf)
            Else
                PrinterControl.PrinterPrint("구     매" & vbCrLf)
            End If
            PrinterControl.PrinterSetFontSize(2000, 2000)

            PrinterControl.PrinterSetAlign(2100)

            PrinterControl.PrinterPrint("================================" & vbCrLf)

            ' The three header lines name the fields of the three per-item lines, and each is
            ' printed under the same option that prints its item line, so headers and items stay
            ' aligned.
            If ChkAT970Prt_Sale1_Opt = "True" Then
                PrinterControl.PrinterPrint("상품명           수량       단가" & vbCrLf)
            End If
            If ChkAT970Prt_Sale2_Opt = "True" Then
                PrinterControl.PrinterPrint("바코드                      할인" & vbCrLf)
            End If
            If ChkAT970Prt_Sale3_Opt = "True" Then
                PrinterControl.PrinterPrint("규격                        금액" & vbCrLf)
            End If

            PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)

            'QTY-------
            aUiJangbuSum = 0
            aUiPrice = 0
            aUiNowinput3 = 0
            aUiJangbuTotal = 0
            aUiStatus = (0)
            aUiID = 0

            Dim aUcCard As String
            Dim aUcStatus As String
            Dim aUcBigo As String
            Dim aUcBigo1 As String
            Dim aUcCashAmt As String
            Dim aUcBarNum As String
            Dim aUiSuryang As String
            Dim aUiSuryangC As String
            '------------------------------
            Dim aUcDanga As String
            Dim aUcDanga1 As String
            '------------------------------
            Dim lhalin As String

            Dim aUiSpecial As String

            Dim sDanga As String
            Dim sQut As String

            sDanga = PrintDangaNot_Opt
            sQut = PrintQutNot_Opt
            iRowCnt = 0

            ' Both the counting loop and the print loops stop at m_RowCount - 2, so the grid's
            ' last row is never read; a row counts only when column 0 holds the check mark.
            For iRow = 0 To m_RowCount - 2  '해당 행
                If DGTrade(iRow, 0) = "√" Then
                    iRowCnt = iRowCnt + 1
                End If
            Next

            ' First print pass: only checked rows whose quantity is zero or more. Negative
            ' quantities wait for the returns pass below, so each checked row is printed exactly
            ' once.
            For iRow = 0 To m_RowCount - 2 '해당 행
                If DGTrade(iRow, 0) = "√" Then


                    ' Purchase tables, and sale tables whose g_DBver sorts below "002" as a string
                    ' (for example "001"), use this layout: quantity in column 5, columns 3, 4 and
                    ' 6 for the other figures, special in 7, name in 1, standard in 2 and product
                    ' code in 11.
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then
                        ' Val reads the leading number after commas are stripped; a blank or
                        ' non-numeric cell reads as 0 and so lands in this pass.
                        If Val(DGTrade(iRow, 5).ToString.Replace(",", "")) >= 0 Then
                            ' A quantity cell of "0" is replaced by "1", so the amount uses one
                            ' unit: a zero quantity with lhalin 1,500 and no special gives 1,500,
                            ' not 0.
                            aUiSuryang = IIf(Trim(DGTrade(iRow, 5).ToString.Replace(",", "")) = "0", "1", DGTrade(iRow, 5).ToString.Replace(",", ""))
                            aUiSuryangC = IIf(Trim(DGTrade(iRow, 4).ToString.Replace(",", "")) = "0", "1", DGTrade(iRow, 4).ToString.Replace(",", ""))
                            aUcDanga = IIf(Trim(DGTrade(iRow, 3).ToString.Replace(",", "")) = "0", "1", DGTrade(iRow, 3).ToString.Replace(",", ""))
                            lhalin = Trim(DGTrade(iRow, 6).ToString.Replace(",", ""))
                            aUiSpecial = Trim(CStr(DGTrade(iRow, 7)))
                            ' With cbWhere at index 0, the special amount is forced to 0, so it
                            ' neither reduces the line amount nor prints as a nonzero value.
                            If cbWhere.SelectedIndex = 0 Then
                                aUiSpecial = CStr(0)
                            End If

                            ' Line amount = quantity × lhalin − special, rounded to at most three
                            ' decimals by the format and converted back to Double; quantity 3,
                            ' lhalin 1,500 and special 500 give 4,000.
                            aUiJangbuSum = Format(CDbl(aUiSuryang) * CDbl(lhalin) - CDbl(aUiSpecial), "#,##0.###")
                            ' aUiNowinput3 accumulates this pass's amounts and becomes the sales
                            ' or purchase subtotal and part of the current balance.
                            aUiNowinput3 = aUiNowinput3 + aUiJangbuSum
                            ' Each printed line fills the 32-column separator width. The name is
                            ' cut to 17 and followed by 4 + 11 columns. The barcode takes 22
                            ' + 10 and the standard 21 + 11.
                            sName = HLeft(DGTrade(iRow, 1), 17, False)
                            sStandard = HLeft(DGTrade(iRow, 2), 21, False)

                            ' With PrintBarcodeNot_Opt on, the barcode field is blank and the
                            ' second item line shows only the special amount.
                            If PrintBarcodeNot_Opt = "True" Then
                                sBarCode = ""
                            Else
                                ' PcodeToBcode turns the product code from column 11 into the text
                                ' printed in the barcode field.
                                sBarCode = PcodeToBcode(DGTrade(iRow, 11).ToString)
                            End If

                            sBarCode = HLeft(sBarCode, 22, False)

                            If ChkAT970Prt_Sale1_Opt = "True" Then
                                PrinterControl.PrinterPrint(sName & Format(aUiSuryang, "").PadLeft(4) & Format(CDbl(lhalin), "#,##0.###").PadLeft(11) & vbCrLf)
                            End If
                            If ChkAT970Prt_Sale2_Opt = "True" Then
                                PrinterControl.PrinterPrint(sBarCode & Format(CDbl(aUiSpecial), "#,##0.###").PadLeft(10) & vbCrLf)
                            End If
                            If ChkAT970Prt_Sale3_Opt = "True" Then
                                PrinterControl.PrinterPrint(sStandard & Format(CDbl(aUiJangbuSum), "#,##0.###").PadLeft(11) & vbCrLf)
                            End If

                            aUiStatus = aUiStatus + 1

                        End If

                    ElseIf Val(DGTrade(iRow, 6).ToString.Replace(",", "")) >= 0 Then
                        aUiSuryang = IIf(Trim(DGTrade(iRow, 6).ToString.Replace(",", "")) = "0", "1", DGTrade(iRow, 6).ToString.Replace(",", ""))
                        aUiSuryangC = IIf(Trim(DGTrade(iRow, 5).ToString.Replace(",", "")) = "0", "1", DGTrade(iRow, 5).ToString.Replace(",", ""))
                        aUcDanga = IIf(Trim(DGTrade(iRow, 4).ToString.Replace(",", "")) = "0", "1", DGTrade(iRow, 4).ToString.Replace(",", ""))
                        lhalin = Trim(DGTrade(iRow, 7).ToString.Replace(",", ""))
                        aUiSpecial = Trim(CStr(DGTrade(iRow, 8)))
                        If cbWhere.SelectedIndex = 0 Then
                            aUiSpecial = CStr(0)
                        End If

                        aUiJangbuSum = Format(CDbl(aUiSuryang) * CDbl(lhalin) - CDbl(aUiSpecial), "#,##0.###")
                        aUiNowinput3 = aUiNowinput3 + aUiJangbuSum
                        sName = HLeft(DGTrade(iRow, 2), 17, False)
                        sStandard = HLeft(DGTrade(iRow, 3), 21, False)

                        If PrintBarcodeNot_Opt = "True" Then
                            sBarCode = ""
                        Else
                            sBarCode = PcodeToBcode(DGTrade(iRow, 12).ToString)
                        End If

                        sBarCode = HLeft(sBarCode, 22, False)

                        If ChkAT970Prt_Sale1_Opt = "True" Then
                            PrinterControl.PrinterPrint(sName & Format(aUiSuryang, "").PadLeft(4) & Format(CDbl(lhalin), "#,##0.###").PadLeft(11) & vbCrLf)
                        End If
                        If ChkAT970Prt_Sale2_Opt = "True" Then
                            PrinterControl.PrinterPrint(sBarCode & Format(CDbl(aUiSpecial), "#,##0.###").PadLeft(10) & vbCrLf)
                        End If
                        If ChkAT970Prt_Sale3_Opt = "True" Then
                            PrinterControl.PrinterPrint(sStandard & Format(CDbl(aUiJangbuSum), "#,##0.###").PadLeft(11) & vbCrLf)
                        End If

                        aUiStatus = aUiStatus + 1

                    End If
                End If
            Next

            ' The separator and subtotal print only when this pass printed a row; a count of 3 and
            ' a total of 12,500 print as "판매합계( 3건):" followed by 12,500 right-aligned in 17
            ' columns.
            If aUiStatus > 0 Then
                PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)

                ' The subtotal line uses a different second font value; the call after it sets
                ' that value back to 2000 but keeps the first at 2001, and no later call sets the
                ' first value back.
                PrinterControl.PrinterSetFont(2001, 2002, 2000, 2000, 2000)
                If m_sTblnm = "sale" Then
                    PrinterControl.PrinterPrint("판매합계(" & aUiStatus.ToString.PadLeft(2) & "건):" & Format(aUiNowinput3, "#,##0.###").PadLeft(17) & vbCrLf)
                Else
                    PrinterControl.PrinterPrint("구매합계(" & aUiStatus.ToString.PadLeft(2) & "건):" & Format(aUiNowinput3, "#,##0.###").PadLeft(17) & vbCrLf)
                End If

                PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2000)
                PrinterControl.PrinterPrint("================================" & vbCrLf)
            End If

            ' aUiStatus restarts at 0 so the returns subtotal counts only return lines.
            aUiStatus = 0


            ' Returns pass: the same column layouts and line format as the first pass, for checked
            ' rows with a negative quantity; quantity −2 with lhalin 1,000 and no special adds
            ' −2,000 to aUiJangbuTotal.
            For iRow = 0 To m_RowCount - 2 '해당 행
                If DGTrade(iRow, 0) = "√" Then

                    If m_sTblnm <> "sale" Or g_DBver < "002" Then

                        If Val(DGTrade(iRow, 5).ToString.Replace(",", "")) < 0 Then

                            aUiSuryang = IIf(Trim(DGTrade(iRow, 5).ToString.Replace(",", "")) = "0", "1", DGTrade(iRow, 5).ToString.Replace(",", ""))
                            aUiSuryangC = IIf(Trim(DGTrade(iRow, 4).ToString.Replace(",", "")) = "0", "1", DGTrade(iRow, 4).ToString.Replace(",", ""))
                            aUcDanga = IIf(Trim(DGTrade(iRow, 3).ToString.Replace(",", "")) = "0", "1", DGTrade(iRow, 3).ToString.Replace(",", ""))
                            lhalin = Trim(DGTrade(iRow, 6).ToString.Replace(",", ""))
                            aUiSpecial = Trim(CStr(DGTrade(iRow, 7)))
                            If cbWhere.SelectedIndex = 0 Then
                                aUiSpecial = CStr(0)
                            End If

                            aUiJangbuSum = Format(CDbl(aUiSuryang) * CDbl(lhalin) - CDbl(aUiSpecial), "#,##0.###")
                            aUiJangbuTotal = aUiJangbuTotal + aUiJangbuSum
                            sName = HLeft(DGTrade(iRow, 1), 17, False)
                            sStandard = HLeft(DGTrade(iRow, 2), 21, False)

                            If PrintBarcodeNot_Opt = "True" Then
                                sBarCode = ""
                            Else
                                sBarCode = PcodeToBcode(DGTrade(iRow, 11).ToString)
                            End If

                            sBarCode = HLeft(sBarCode, 22, False)

                            If ChkAT970Prt_Sale1_Opt = "True" Then
                                PrinterControl.PrinterPrint(sName & Format(aUiSuryang, "").PadLeft(4) & Format(CDbl(lhalin), "#,##0.###").PadLeft(11) & vbCrLf)
                            End If
                            If ChkAT970Prt_Sale2_Opt = "True" Then
                                PrinterControl.PrinterPrint(sBarCode & Format(CDbl(aUiSpecial), "#,##0.###").PadLeft(10) & vbCrLf)
                            End If
                            If ChkAT970Prt_Sale3_Opt = "True" Then
                                PrinterControl.PrinterPrint(sStandard & Format(CDbl(aUiJangbuSum), "#,##0.###").PadLeft(11) & vbCrLf)
                            End If

                            aUiStatus = aUiStatus + 1

                        End If

                    ElseIf Val(DGTrade(iRow, 6).ToString.Replace(",", "")) < 0 Then
                        aUiSuryang = IIf(Trim(DGTrade(iRow, 6).ToString.Replace(",", "")) = "0", "1", DGTrade(iRow, 6).ToString.Replace(",", ""))
                        aUiSuryangC = IIf(Trim(DGTrade(iRow, 5).ToString.Replace(",", "")) = "0", "1", DGTrade(iRow, 5).ToString.Replace(",", ""))
                        aUcDanga = IIf(Trim(DGTrade(iRow, 4).ToString.Replace(",", "")) = "0", "1", DGTrade(iRow, 4).ToString.Replace(",", ""))
                        lhalin = Trim(DGTrade(iRow, 7).ToString.Replace(",", ""))
                        aUiSpecial = Trim(CStr(DGTrade(iRow, 8)))
                        If cbWhere.SelectedIndex = 0 Then
                            aUiSpecial = CStr(0)
                        End If


                        aUiJangbuSum = Format(CDbl(aUiSuryang) * CDbl(lhalin) - CDbl(aUiSpecial), "#,##0.###")
                        aUiJangbuTotal = aUiJangbuTotal + aUiJangbuSum
                        sName = HLeft(DGTrade(iRow, 2), 17, False)
                        sStandard = HLeft(DGTrade(iRow, 3), 21, False)

                        If PrintBarcodeNot_Opt = "True" Then
                            sBarCode = ""
                        Else
                            sBarCode = PcodeToBcode(DGTrade(iRow, 12).ToString)
                        End If

                        sBarCode = HLeft(sBarCode, 22, False)

                        If ChkAT970Prt_Sale1_Opt = "True" Then
                            PrinterControl.PrinterPrint(sName & Format(aUiSuryang, "").PadLeft(4) & Format(CDbl(lhalin), "#,##0.###").PadLeft(11) & vbCrLf)
                        End If
                        If ChkAT970Prt_Sale2_Opt = "True" Then
                            PrinterControl.PrinterPrint(sBarCode & Format(CDbl(aUiSpecial), "#,##0.###").PadLeft(10) & vbCrLf)
                        End If
                        If ChkAT970Prt_Sale3_Opt = "True" Then
                            PrinterControl.PrinterPrint(sStandard & Format(CDbl(aUiJangbuSum), "#,##0.###").PadLeft(11) & vbCrLf)
                        End If

                        aUiStatus = aUiStatus + 1

                    End If
                End If
            Next
            If aUiStatus > 0 Then
                PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)

                PrinterControl.PrinterSetFont(2001, 2002, 2000, 2000, 2000)

                ' The returns subtotal uses the same 17-column alignment as the sales subtotal and
                ' shows the summed, usually negative, amounts.
                PrinterControl.PrinterPrint("반품합계(" & aUiStatus.ToString.PadLeft(2) & "건):" & Format(aUiJangbuTotal, "#,##0.###").PadLeft(17) & vbCrLf)

                PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2000)
                PrinterControl.PrinterPrint("================================" & vbCrLf)
            End If

            ' The seq lookup runs only for the newer sale layout, where column 1 holds seq.
            If m_sTblnm = "sale" And g_DBver >= "002" Then

                ' iRowMin starts at 99 and takes the first checked seq, then any lower one. With no
                ' checked rows it stays 99 and iRowMax stays 0.
                iRowMin = 99
                iRowMax = 0
                Dim bFirstSeq As Boolean = True

                For iRow = 0 To m_RowCount - 2 '해당 행
                    If DGTrade(iRow, 0) = "√" Then
                        If bFirstSeq OrElse iRowMin > Val(DGTrade(iRow, 1)) Then
                            iRowMin = Val(DGTrade(iRow, 1))
                            bFirstSeq = False
                        End If
                        ' iRowMax keeps the highest checked seq; with seqs 3, 5 and 4 checked,
                        ' iRowMin ends at 3 and iRowMax at 5.
                        If iRowMax < Val(DGTrade(iRow, 1)) Then
                            iRowMax = Val(DGTrade(iRow, 1))
                        End If
                    End If
                Next

                Try
                    'SQL 실행 
                    sSql = "" : sSql = sSql & "SELECT sum(total) as total "
                    sSql = sSql & " FROM sale "
                    sSql = sSql & " WHERE ccode = '" & txtCcode.Text.Replace("'", "''") & "'"
                    ' Sums total over this customer's sale rows whose seq is below the lowest
                    ' checked seq; with no checked rows the limit is 99.
                    sSql = sSql & " AND seq < " & iRowMin

                    GetSqlReader(sSql, rdr_gong)

                    If Not rdr_gong Is Nothing Then
                        ' The aggregate query yields a single row, and the loop keeps the last
                        ' value read.
                        Do Until rdr_gong.Read = False
                            aJangbuSeqDB = Val(rdr_gong("total").ToString)
                        Loop
                    Else
                        aJangbuSeqDB = 0
                    End If
                Catch ex As Exception
                    ' On error the message is shown and printing continues with aJangbuSeqDB
                    ' unchanged.
                    MessageBox.Show(ex.Message)
                Finally
                    ' Closes the seq-sum reader whether or not the query raised; the outer Finally
                    ' checks IsClosed, so it does not close it again.
                    rdr_gong.Close()
                End Try

            End If

            ' The balance block always prints for sales, and for purchases only when option
            ' ChkMibulUse reads "True".
            If m_sTblnm = "sale" Or GetOptionValue("ChkMibulUse", "False") = "True" Then

                Dim m_sNowinput2 As Double = 0
                Dim m_sNowinput3 As Double = 0

                ' ChkSeqInputPrice defaults to "True"; when it is on and the grid uses the newer
                ' sale layout, the amount of the day comes from the seq-based helpers instead of
                ' NowInputPrice2.
                If CBool(GetOptionValue("ChkSeqInputPrice", "True")) Then
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then
                        aUiNowInput = NowInputPrice2(txtCcode.Text, m_sNowinput2, m_sNowinput3)
                    Else
                        ' aUiSeqInput, from NowInputPriceSeq at the lowest checked seq, is
                        ' subtracted in both balance lines below.
                        aUiSeqInput = NowInputPriceSeq(txtCcode.Text, iRowMin, m_sNowinput2, m_sNowinput3)
                        ' The second test already implies the first, so the range helper runs only
                        ' when iRowMin < iRowMax: checked seqs 3 and 5 use NowInputPriceSeqMulti
                        ' over 3 to 5, while a single seq 4 uses NowInputPriceSeqNow.
                        If iRowMin <> iRowMax And iRowMin < iRowMax Then
                            aUiNowInput = NowInputPriceSeqMulti(txtCcode.Text, iRowMin, iRowMax, m_sNowinput2, m_sNowinput3)
                        Else
                            aUiNowInput = NowInputPriceSeqNow(txtCcode.Text, iRowMin, m_sNowinput2, m_sNowinput3)
                        End If
                    End If
                Else
                    aUiNowInput = NowInputPrice2(txtCcode.Text, m_sNowinput2, m_sNowinput3)
                End If

                ' The older layout labels the amount of the day as paid out and the newer sale
                ' layout as received; both print aUiNowInput right-aligned in 20 columns.
                If ChkAT970Prt_Remo_Opt = "True" Then
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then
                        PrinterControl.PrinterPrint("당일출금액: " & Format(CDbl(aUiNowInput), "#,##0.###").PadLeft(20) & vbCrLf)
                    Else
                        PrinterControl.PrinterPrint("당일입금액: " & Format(CDbl(aUiNowInput), "#,##0.###").PadLeft(20) & vbCrLf)
                    End If
                    ' The discount line appears only when m_sNowinput3 is nonzero after the helper
                    ' calls above.
                    If m_sNowinput3 <> 0 Then
                        PrinterControl.PrinterPrint("당일할인액: " & Format(CDbl(m_sNowinput3), "#,##0.###").PadLeft(20) & vbCrLf)
                    End If
                End If

                If ChkAT970Prt_Omisu_Opt = "True" Then
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then
                        ' Older layout: the previous balance is the stored customer balance alone.
                        PrinterControl.PrinterPrint("전  미불액: " & Format(CDbl(aJangbuTotalDB), "#,##0.###").PadLeft(20) & vbCrLf)
                    Else
                        ' Newer sale layout: the previous balance adds sales with lower seq and
                        ' subtracts aUiSeqInput, so 100,000 + 30,000 − 10,000 prints 120,000.
                        PrinterControl.PrinterPrint("전  미수액: " & Format(CDbl(aJangbuTotalDB + aJangbuSeqDB - aUiSeqInput), "#,##0.###").PadLeft(20) & vbCrLf)
                    End If
                End If
                If ChkAT970Prt_Nmisu_Opt = "True" Then
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then
                        Dim aUiNowinput4 As Double
                        ' Current balance = sales subtotal + returns subtotal + stored balance −
                        ' amount of the day: 10,000 − 2,000 + 5,000 − 3,000 = 10,000.
                        aUiNowinput4 = aUiNowinput3 + aUiJangbuTotal + aJangbuTotalDB - aUiNowInput
                        PrinterControl.PrinterPrint("현  미불액: " & Format(CDbl(aUiNowinput4), "#,##0.###").PadLeft(20) & vbCrLf)
                    Else
                        Dim aUiNowinput4 As Double

                        ' Adds the same seq terms as the previous-balance line, so in both layouts
                        ' current minus previous equals the two subtotals minus aUiNowInput.
                        aUiNowinput4 = aUiNowinput3 + aUiJangbuTotal + aJangbuTotalDB - aUiNowInput + aJangbuSeqDB - aUiSeqInput

                        PrinterControl.PrinterPrint("현  미수액: " & Format(CDbl(aUiNowinput4), "#,##0.###").PadLeft(20) & vbCrLf)
                    End If
                End If

                ' The account number is read even when the bank line is turned off.
                sAccountNum = GetOptionValue("AccountNum", "")

                If ChkAT970Prt_Bank_Opt = "True" Then
                    PrinterControl.PrinterPrint("계좌  번호: " & sAccountNum & vbCrLf)
                End If
            End If

            'MEMO---------------------------
            If ChkAT970Prt_Memo_Opt = "True" Then

                PrinterControl.PrinterPrint("================================" & vbCrLf)
                ' The memo text from PrintMemo_Opt prints as stored, below a rule.
                PrinterControl.PrinterPrint(PrintMemo_Opt & vbCrLf)

            End If

            'Sign---------------------------
            If ChkAT970Prt_Sign_Opt = "True" Then

                ' The signature area is a blank line, a larger "서명 :" label and another blank line
                ' between two rules.
                PrinterControl.PrinterPrint("================================" & vbCrLf)
                PrinterControl.PrinterPrint("" & vbCrLf)

                PrinterControl.PrinterSetFontSize(2004, 2000)
                PrinterControl.PrinterPrint("서명 : " & vbCrLf)

                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterPrint("" & vbCrLf)
                PrinterControl.PrinterPrint("================================" & vbCrLf)

            End If

            ' The trailing feed count comes from OPT_PrtBlank; Val gives 0 for non-numeric text,
            ' so no extra feed is made.
            PrinterControl.PrinterLineFeed(Val(OPT_PrtBlank))

            ' Waits for the printer to finish before restoring the font language and closing; the
            ' return code chooses which message, if any, is shown.
            iPrtResult = PrinterControl.PrinterWaitComplete()
            PrinterControl.PrinterSetFontLang(2012)
            ' Cleared before the close calls below so Finally does not close a second time; every
            ' branch closes the printer, and any code other than 1017 or 1018 closes without a
            ' message.
            bPrtOpen = False

            'iPrtResult = 999(Nomal finished)
            'iPrtResult = 1017(No Paper)
            'iPrtResult = 1018(Overhead Printer)
            If iPrtResult = 999 Then
                PrinterControl.PrinterClose()
            ElseIf iPrtResult = 1017 Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
            ElseIf iPrtResult = 1018 Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
            Else
                PrinterControl.PrinterClose()
            End If


        Catch ex As Exception
            ' Any exception from the queries or printer calls is shown as a message, leaving the
            ' slip unfinished.
            MessageBox.Show(ex.Message)
        Finally
            ' Closes the printer only if an exception struck between opening and the completion
            ' wait, and the reader only if some path left it open.
            If bPrtOpen Then PrinterControl.PrinterClose()
            If Not rdr_gong Is Nothing AndAlso Not rdr_gong.IsClosed Then rdr_gong.Close()
        End Try

    End Sub

#End Region

End Class
