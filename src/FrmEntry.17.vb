' Prints one sale or purchase slip through PrinterControl from the rows checked with "√" in the
' DGTrade grid. It reads the company's own record and the selected customer's record from the SQL
' CE customer table, then opens the printer. Next come the header blocks, the item lines with
' their running totals, and, for sales or when ChkMibulUse is on, the deposit and receivable
' lines. It ends with the memo, signature and feed blocks. The ChkAT970Prt_* option strings each
' switch one block on when they equal "True". The pair m_sTblnm and g_DBver decides which grid
' columns hold each value and how receivables are worked out.
Imports System.Data.SqlServerCe

Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

    Private Sub STM7100_Print_Basic()

        '************************************************************************
        '*  ModuleName       : STM7100_Print_Basic
        '*  Description      :
        '     STM-7100 프린터 공통 모듈
        '     Basic 프린트 모듈
        '*  Date             : 2008/08/10
        '************************************************************************

        Dim MyDataReader As SqlCeDataReader = Nothing

        ' Customer (receiver) fields, filled from the second query.
        Dim sCustName As String
        Dim sCustCeoname As String
        Dim sCustAddr1 As String
        Dim sCustAddr2 As String
        Dim sCustTelno As String
        Dim sCustCompsn As String

        ' Own-company fields, filled from the part = 9 row.
        Dim sMyCompName As String
        Dim sMyCeoname As String
        Dim sMyAddr1 As String
        Dim sMyAddr2 As String
        Dim sMyTelno1 As String
        Dim sUserNm As String

        ' Balance the customer carried before this slip, taken as curn_baln_sale minus
        ' curn_baln_buy.
        Dim fOmisu As Double

        Dim sPBarcode As String
        ' Set only while the printer is open, so the outer Finally knows whether it must close it.
        Dim bPrinterOpen As Boolean = False


        Try

            Dim sSql As String = ""

            sSql = ""
            sSql &= "SELECT compname, ceoname, addr1, addr2, telno1, compsn "
            sSql &= " FROM customer "
            sSql &= " WHERE part= 9"
            ' An office option of 0 means the logged-in office code g_nOcode is used; any other
            ' value selects that office's part = 9 record instead.
            If SelectGongOfficeCode_Opt = 0 Then
                sSql &= " AND code = '" & g_nOcode & "' "
            Else
                sSql &= " AND code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If

            ' The reader is checked for Nothing afterwards. Both the missing-reader and the no-row
            ' cases end the method with a "no data to load" message before the printer is opened,
            ' so only the reader needs cleanup on those exits.
            Call GetSqlReader(sSql, MyDataReader)

            If Not MyDataReader Is Nothing Then
                If Not MyDataReader.Read() Then
                    MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                    Exit Sub
                End If

                sUserNm = g_sUsernm
                sMyCompName = MyDataReader.Item(0).ToString '나의 상호
                sMyCeoname = MyDataReader.Item(1).ToString
                sMyAddr1 = MyDataReader.Item(2).ToString
                sMyAddr2 = MyDataReader.Item(3).ToString
                sMyTelno1 = MyDataReader.Item(4).ToString
                ' The business number printed in the supplier block comes from this own-company
                ' row, even though the variable is named like a customer field.
                sCustCompsn = MyDataReader.Item(5).ToString

                ' The reader is closed here so the same variable can take the customer query's
                ' reader.
                MyDataReader.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If
            sSql = ""
            sSql &= "SELECT compname, ceoname, addr1, addr2,  telno1, curn_baln_buy, curn_baln_sale "
            sSql &= " FROM customer "
            ' Single quotes in the typed customer code are doubled so the value stays inside the
            ' SQL string literal.
            sSql &= " WHERE code= '" & txtCcode.Text.Replace("'", "''") & "'"
            ' Excludes part 9, so the own-company row can never be picked up as the receiving
            ' customer.
            sSql &= " AND part <> 9 "
            Call GetSqlReader(sSql, MyDataReader)

            If Not MyDataReader Is Nothing Then
                MyDataReader.Read()

                sCustName = CStr(MyDataReader.Item(0))      '공급 받는자
                sCustCeoname = CStr(MyDataReader.Item(1))
                sCustAddr1 = CStr(MyDataReader.Item(2))
                sCustAddr2 = CStr(MyDataReader.Item(3))
                sCustTelno = CStr(MyDataReader.Item(4))
                ' Example: curn_baln_sale 50000 and curn_baln_buy 20000 give fOmisu = 30000, shown
                ' later as the previous receivable.
                fOmisu = (MyDataReader.Item(6) - MyDataReader.Item(5))

                MyDataReader.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            Dim i As Integer

            Dim q As Double
            Dim fDanga As Double
            Dim fMagam As Double
            Dim fTongmagam As Double
            Dim fTongMagam_Buy As Double
            Dim fTongMagam_Sus As Double

            Dim nValueN As Long

            Dim sPrtItem As String
            Dim sPrtNorm As String
            Dim sPrtBox As String

            Dim nPrtItemCount As Integer
            Dim nSeqCount As Integer

            Dim sPrtDanga As String
            Dim sPrtQty As String
            Dim sPrtMagan As String
            Dim sPrtTongmagan As String
            Dim sPrtAccountNum As String

            Dim pre_mibulunpaid As Double
            Dim mibulunpaid As Double
            Dim seq_min As Integer
            Dim seq_max As Integer
            Dim Acure As Double


            ' With the bold option on, every PrinterSetBold call below receives 2002 instead of
            ' 2000.
            If OPT_PrtBold = "True" Then
                nValueN = 2
            Else
                nValueN = 0
            End If

            PrinterControl.PrinterOpen()
            ' The flag is raised right after opening, so any exception from here on still leads
            ' the outer Finally to close the printer.
            bPrinterOpen = True

            ' Barcode and font-language settings are applied once, before any text is sent.
            PrinterControl.PrinterSetBarCodeHeight(50)

            PrinterControl.PrinterSetBarCodeWidth(2211)
            PrinterControl.PrinterSetBarcodeText(2222)
            PrinterControl.PrinterSetFontLang(2012)


            '=====================================================
            '타이틀 만들어서 인식
            '=====================================================
            If ChkAT970Prt_Title_Opt = "True" Then
                ' The title uses its own font call. Later blocks reset size and alignment
                ' themselves, so the title settings do not carry over.
                PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2000)
                PrinterControl.PrinterSetFontSize(2004, 2005)
                PrinterControl.PrinterSetAlign(2101)
                PrinterControl.PrinterPrint(m_sPrintTitle & Chr(13) & Chr(10))
                PrinterControl.PrinterLineFeed(1)
            End If

            If ChkAT970Prt_Time_Opt = "True" Then
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterSetBold(2000 + nValueN)
                PrinterControl.PrinterPrint("발행  일시: " & Strings.Format(Now, "yyyy-MM-dd HH:mm") & Chr(13) & Chr(10))
            End If
            '=====================================================
            '공급자
            '=====================================================
            If ChkAT970Prt_Give_Opt = "True" Then
                ' Each heading block follows the same pattern: a rule line in the body settings
                ' (2000/2000, 2100), the heading in 2004/2000 with 2101, then back to the body
                ' settings for the detail lines.
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterSetBold(2000 + nValueN)
                PrinterControl.PrinterPrint("==========================================" & Chr(13) & Chr(10))
                PrinterControl.PrinterSetFontSize(2004, 2000)
                PrinterControl.PrinterSetAlign(2101)
                PrinterControl.PrinterPrint("공  급  자" & Chr(13) & Chr(10))
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("==========================================" & Chr(13) & Chr(10))
                ' The address line joins addr1 and addr2 with no separator.
                PrinterControl.PrinterPrint("공  급  자: " & sMyCompName & Chr(13) & Chr(10))
                PrinterControl.PrinterPrint("사업자  NO: " & sCustCompsn & Chr(13) & Chr(10))
                PrinterControl.PrinterPrint("대  표  자: " & sMyCeoname & Chr(13) & Chr(10))
                PrinterControl.PrinterPrint("담  당  자: " & sUserNm & Chr(13) & Chr(10))
                PrinterControl.PrinterPrint("담당자  HP: " & g_sUserhp & Chr(13) & Chr(10))
                PrinterControl.PrinterPrint("주      소: " & sMyAddr1 & sMyAddr2 & Chr(13) & Chr(10))
                PrinterControl.PrinterPrint("전화  번호: " & sMyTelno1 & Chr(13) & Chr(10))
            End If

            If ChkAT970Prt_Recive_Opt = "True" Then
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterSetBold(2000 + nValueN)
                PrinterControl.PrinterPrint("==========================================" & Chr(13) & Chr(10))
                PrinterControl.PrinterSetFontSize(2004, 2000)
                PrinterControl.PrinterSetAlign(2101)
                PrinterControl.PrinterPrint("공급받는자" & Chr(13) & Chr(10))
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("==========================================" & Chr(13) & Chr(10))
                PrinterControl.PrinterPrint("공급받는자: " & sCustName & Chr(13) & Chr(10))
                PrinterControl.PrinterPrint("대  표  자: " & sCustCeoname & Chr(13) & Chr(10))
                PrinterControl.PrinterPrint("주      소: " & sCustAddr1 & sCustAddr2 & Chr(13) & Chr(10))
                PrinterControl.PrinterPrint("전화  번호: " & sCustTelno & Chr(13) & Chr(10))

            End If
            ' This heading always prints, whatever the options. It reads "sale" when m_sTblnm is
            ' "sale" and "purchase" for any other table name.
            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterSetBold(2000 + nValueN)
            PrinterControl.PrinterPrint("==========================================" & Chr(13) & Chr(10))
            PrinterControl.PrinterSetFontSize(2004, 2000)
            PrinterControl.PrinterSetAlign(2101)
            If m_sTblnm = "sale" Then
                PrinterControl.PrinterPrint("판     매" & Chr(13) & Chr(10))
            Else
                PrinterControl.PrinterPrint("구     매" & Chr(13) & Chr(10))
            End If
            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("==========================================" & Chr(13) & Chr(10))

            '=====================================================
            '상품 타이틀 
            '=====================================================
            If ChkAT970Prt_Sale1_Opt = "True" Then
                PrinterControl.PrinterPrint("상품명                       낱개     단가" & Chr(13) & Chr(10))
            End If
            If ChkAT970Prt_Sale2_Opt = "True" Then
                PrinterControl.PrinterPrint("규격                         박스     할인" & Chr(13) & Chr(10))
            End If
            If ChkAT970Prt_Sale3_Opt = "True" Then
                PrinterControl.PrinterPrint("바코드                     총수량   합계액" & Chr(13) & Chr(10))
            End If
            If ChkAT970Prt_Sale4_Opt = "True" Then
                PrinterControl.PrinterPrint("상품명/규격                총수량   합계액" & Chr(13) & Chr(10))
            End If
            '=====================================================
            '매출 물품
            '=====================================================
            PrinterControl.PrinterPrint("------------------------------------------" & Chr(13) & Chr(10))

            ' Totals start at zero for each print. fTongMagam_Buy collects positive line amounts,
            ' fTongMagam_Sus collects zero or negative ones, and fTongmagam collects all of them.
            fMagam = 0
            fTongmagam = 0
            fTongMagam_Buy = 0
            fTongMagam_Sus = 0

            sPrtDanga = PrintDangaNot_Opt
            sPrtTongmagan = PrintQutNot_Opt


            ' Checked rows are counted first so the subtotal line can show the item count. The
            ' last index is m_RowCount - 2, so with m_RowCount = 5 rows 0 to 3 are scanned and the
            ' final row is left out.
            nPrtItemCount = 0

            For i = 0 To m_RowCount - 2
                If DGTrade.Item(i, 0) = "√" Then
                    nPrtItemCount = nPrtItemCount + 1
                End If
            Next

            nSeqCount = 0
            For i = 0 To m_RowCount - 2
                If DGTrade.Item(i, 0) = "√" Then
                    ' Purchases, and sales on a DB version string below "002", use the layout
                    ' where the name sits in column 1. Sales on "002" or later have a sequence
                    ' number in column 1, so every later column moves right by one (see the Else
                    ' branch). The version test is a string comparison.
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then
                        ' Commas are removed before Val, so "1,200" becomes 1200. Val stops at the
                        ' first character that is not numeric.
                        sPrtQty = Val(DGTrade.Item(i, 4).ToString.Replace(",", ""))
                        sPrtBox = Val(DGTrade.Item(i, 3).ToString.Replace(",", ""))
                        sPrtMagan = Val(DGTrade.Item(i, 5).ToString.Replace(",", ""))
                        fDanga = Val(DGTrade.Item(i, 6).ToString.Replace(",", ""))
                        q = Val(DGTrade.Item(i, 7).ToString.Replace(",", ""))
                        fMagam = Val(DGTrade.Item(i, 8).ToString.Replace(",", ""))

                        ' When the first cbWhere entry is selected, the value printed in the
                        ' second item line is forced to 0. It is printed only and never added to
                        ' any total.
                        If cbWhere.SelectedIndex = 0 Then
                            q = 0
                        End If


                        ' Example: line amounts 10000, -3000 and 0 give a normal total of 10000, a
                        ' return total of -3000 (zero counts as a return) and a grand total of
                        ' 7000.
                        If fMagam > 0 Then
                            fTongMagam_Buy = fTongMagam_Buy + fMagam
                        Else
                            fTongMagam_Sus = fTongMagam_Sus + fMagam
                        End If

                        fTongmagam = fTongmagam + fMagam


                        If PrintBarcodeNot_Opt = "True" Then
                            ' When barcodes are suppressed, a blank 29-column field keeps the
                            ' other columns aligned.
                            sPBarcode = HLeft(" ", 29, False)
                        Else
                            sPBarcode = HLeft(PcodeToBcode(CType(DGTrade.Item(i, 11), String)), 29, False)
                        End If


                        ' Every item line is a 29-column HLeft field followed by a value padded
                        ' left to 3 and another padded left to 10. PadLeft never truncates, so
                        ' wider values push the line longer.
                        sPrtItem = HLeft(CStr(DGTrade.Item(i, 1)), 29, False)        '제품명

                        ' PrintNormNot_Opt is converted with CBool. A string that does not convert
                        ' throws, and the outer Catch shows the message.
                        If Not CBool(PrintNormNot_Opt) Then
                            sPrtNorm = HLeft(CStr(DGTrade.Item(i, 2)), 29, False)        '제품정보
                        Else
                            sPrtNorm = ""
                        End If

                        If ChkAT970Prt_Sale1_Opt = "True" Then
                            ' sPrtQty holds the Val result as a string, so 12 prints as "12".
                            ' Format with an empty pattern returns that text unchanged.
                            PrinterControl.PrinterPrint(sPrtItem & Strings.Format(sPrtQty.ToString, "").PadLeft(3) & Strings.Format(fDanga, "#,##0.###").PadLeft(10) & Chr(13) & Chr(10))
                        End If
                        If ChkAT970Prt_Sale2_Opt = "True" Then
                            PrinterControl.PrinterPrint(sPrtNorm & Strings.Format(sPrtBox.ToString, "").PadLeft(3) & Strings.Format(q, "#,##0.###").PadLeft(10) & Chr(13) & Chr(10))
                        End If
                        If ChkAT970Prt_Sale3_Opt = "True" Then
                            PrinterControl.PrinterPrint(sPBarcode & Strings.Format(sPrtMagan.ToString, "").PadLeft(3) & Strings.Format(fMagam, "#,##0.###").PadLeft(10) & Chr(13) & Chr(10))
                        End If
                        If ChkAT970Prt_Sale4_Opt = "True" Then
                            ' The fourth layout joins name and specification with "/" into the
                            ' single 29-column field.
                            PrinterControl.PrinterPrint(HLeft(DGTrade.Item(i, 1) & "/" & DGTrade.Item(i, 2), 29, False) & Strings.Format(sPrtMagan.ToString, "").PadLeft(3) & Strings.Format(fMagam, "#,##0.###").PadLeft(10) & Chr(13) & Chr(10))
                        End If

                        If PrintDivLine_Opt = "True" Then
                            PrinterControl.PrinterPrint("------------------------------------------" & Chr(13) & Chr(10))
                        End If

                        ' With m_bPrintSpaceLine set, a blank line follows every tenth printed
                        ' item, after items 10, 20 and so on.
                        nSeqCount = nSeqCount + 1
                        If m_bPrintSpaceLine Then
                            If nSeqCount Mod 10 = 0 Then
                                PrinterControl.PrinterPrint(Chr(13) & Chr(10))
                            End If
                        End If
                    Else
                        ' Same steps as the branch above, with every column index one higher
                        ' because column 1 holds the sequence number here.
                        sPrtQty = Val(DGTrade.Item(i, 5).ToString.Replace(",", ""))
                        sPrtBox = Val(DGTrade.Item(i, 4).ToString.Replace(",", ""))
                        sPrtMagan = Val(DGTrade.Item(i, 6).ToString.Replace(",", ""))
                        fDanga = Val(DGTrade.Item(i, 7).ToString.Replace(",", ""))
                        q = Val(DGTrade.Item(i, 8).ToString.Replace(",", ""))
                        fMagam = Val(DGTrade.Item(i, 9).ToString.Replace(",", ""))

                        If cbWhere.SelectedIndex = 0 Then
                            q = 0
                        End If


                        If fMagam > 0 Then
                            fTongMagam_Buy = fTongMagam_Buy + fMagam
                        Else
                            fTongMagam_Sus = fTongMagam_Sus + fMagam
                        End If

                        fTongmagam = fTongmagam + fMagam


                        If PrintBarcodeNot_Opt = "True" Then
                            sPBarcode = HLeft(" ", 29, False)
                        Else
                            sPBarcode = HLeft(PcodeToBcode(CType(DGTrade.Item(i, 12), String)), 29, False)
                        End If


                        sPrtItem = HLeft(CStr(DGTrade.Item(i, 2)), 29, False)        '제품명

                        If Not CBool(PrintNormNot_Opt) Then
                            sPrtNorm = HLeft(CStr(DGTrade.Item(i, 3)), 29, False)        '제품정보
                        Else
                            sPrtNorm = ""
                        End If

                        If ChkAT970Prt_Sale1_Opt = "True" Then
                            PrinterControl.PrinterPrint(sPrtItem & Strings.Format(sPrtQty.ToString, "").PadLeft(3) & Strings.Format(fDanga, "#,##0.###").PadLeft(10) & Chr(13) & Chr(10))
                        End If
                        If ChkAT970Prt_Sale2_Opt = "True" Then
                            PrinterControl.PrinterPrint(sPrtNorm & Strings.Format(sPrtBox.ToString, "").PadLeft(3) & Strings.Format(q, "#,##0.###").PadLeft(10) & Chr(13) & Chr(10))
                        End If
                        If ChkAT970Prt_Sale3_Opt = "True" Then
                            PrinterControl.PrinterPrint(sPBarcode & Strings.Format(sPrtMagan.ToString, "").PadLeft(3) & Strings.Format(fMagam, "#,##0.###").PadLeft(10) & Chr(13) & Chr(10))
                        End If
                        If ChkAT970Prt_Sale4_Opt = "True" Then
                            PrinterControl.PrinterPrint(HLeft(DGTrade.Item(i, 2) & "/" & DGTrade.Item(i, 3), 29, False) & Strings.Format(sPrtMagan.ToString, "").PadLeft(3) & Strings.Format(fMagam, "#,##0.###").PadLeft(10) & Chr(13) & Chr(10))
                        End If

                        If PrintDivLine_Opt = "True" Then
                            PrinterControl.PrinterPrint("------------------------------------------" & Chr(13) & Chr(10))
                        End If

                        nSeqCount = nSeqCount + 1
                        If m_bPrintSpaceLine Then
                            If nSeqCount Mod 10 = 0 Then
                                PrinterControl.PrinterPrint(Chr(13) & Chr(10))
                            End If
                        End If

                    End If

                End If
            Next

            ' The item count is padded to two places and the total to 22 columns.
            PrinterControl.PrinterPrint("소계(품목수량:" & nPrtItemCount.ToString.PadLeft(2) & "건):" & Format(fTongmagam, "#,##0.###").PadLeft(22) & Chr(13) & Chr(10))
            PrinterControl.PrinterPrint("==========================================" & Chr(13) & Chr(10))

            '=====================================================
            '구매금액
            '=====================================================

            If ChkAT970Prt_BuyT1_Opt = "True" Then
                ' The normal and return totals split here add up to the subtotal above.
                If m_sTblnm = "sale" Then
                    PrinterControl.PrinterPrint("정상매출액: " & Format(fTongMagam_Buy, "#,##0.###").PadLeft(30) & Chr(13) & Chr(10))
                Else
                    PrinterControl.PrinterPrint("정상매입액: " & Format(fTongMagam_Buy, "#,##0.###").PadLeft(30) & Chr(13) & Chr(10))
                End If
            End If
            If ChkAT970Prt_BuyT2_Opt = "True" Then
                If m_sTblnm = "sale" Then
                    PrinterControl.PrinterPrint("반품매출액: " & Format(fTongMagam_Sus, "#,##0.###").PadLeft(30) & Chr(13) & Chr(10))
                Else
                    PrinterControl.PrinterPrint("반품매입액: " & Format(fTongMagam_Sus, "#,##0.###").PadLeft(30) & Chr(13) & Chr(10))
                End If
            End If
            PrinterControl.PrinterPrint("------------------------------------------" & Chr(13) & Chr(10))
            '=====================================================
            '총 금액
            '=====================================================
            If ChkAT970Prt_Total_Opt = "True" Then
                ' The grand total prints in the larger size, which is reset right after so later
                ' lines use the body size.
                PrinterControl.PrinterSetFontSize(2004, 2000)
                PrinterControl.PrinterPrint("합계: " & Format(fTongmagam, "#,##0.###").PadLeft(15) & Chr(13) & Chr(10))
                PrinterControl.PrinterSetFontSize(2000, 2000)
            End If

            '=====================================================
            '미수금
            '=====================================================

            If m_sTblnm = "sale" And g_DBver >= "002" Then
                ' These start values let the first checked seq win both comparisons. With no
                ' checked row, seq_min is set to 99 and seq_max stays 0.
                seq_min = Integer.MaxValue
                seq_max = 0

                ' Only checked rows count, and the sequence number is read from column 1 with Val.
                ' Example: checked seqs 3, 5 and 4 give seq_min = 3 and seq_max = 5.
                For i = 0 To m_RowCount - 2
                    If DGTrade.Item(i, 0) = "√" Then
                        If seq_min > Val(DGTrade.Item(i, 1)) Then
                            seq_min = Val(DGTrade.Item(i, 1))
                        End If
                        If seq_max < Val(DGTrade.Item(i, 1)) Then
                            seq_max = Val(DGTrade.Item(i, 1))
                        End If

                    End If
                Next
                If seq_min = Integer.MaxValue Then seq_min = 99
                '전미수
                Try
                    ' Sums the totals of this customer's sale rows whose seq is below the smallest
                    ' checked seq, giving the amount from sales earlier than this slip.
                    sSql = ""
                    sSql &= "SELECT sum(total) as total "
                    sSql &= " FROM sale "
                    sSql &= " WHERE ccode = '" & txtCcode.Text.Replace("'", "''") & "'"
                    sSql &= " AND seq < " & seq_min

                    Call GetSqlReader(sSql, MyDataReader)

                    If Not MyDataReader Is Nothing Then
                        ' SUM returns a single row, so the loop assigns at most once. A Nothing
                        ' reader leaves the earlier amount at 0.
                        Do While MyDataReader.Read()

                            pre_mibulunpaid = Val(MyDataReader.Item("total").ToString)
                        Loop

                    Else
                        pre_mibulunpaid = 0
                    End If
                Catch ex As Exception
                    ' A failure in this query only shows a message. Printing continues with
                    ' whatever pre_mibulunpaid holds, which is 0 unless a row was read.
                    MessageBox.Show(ex.Message)
                Finally
                    MyDataReader.Close()
                End Try
            End If
            ' The deposit and receivable block runs for sales, and for purchases only when the
            ' ChkMibulUse option is "True".
            If m_sTblnm = "sale" Or GetOptionValue("ChkMibulUse", "False") = "True" Then
                Dim fNowIpgum As Double
                Dim mibalJan As Double = 0
                Dim accrueJan As Double = 0
                '현재 입금액
                '누적 미수금

                If GetOptionValue("ChkSeqInputPrice", "True") Then
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then
                        ' Purchases and older DB versions get the deposit from NowInputPrice2, so
                        ' Acure stays 0 and pre_mibulunpaid is not used.
                        fNowIpgum = NowInputPrice2(txtCcode.Text, mibalJan, accrueJan)
                    Else
                        ' Acure is requested for seq_min and later subtracted from the previous
                        ' receivable on the sequence-based path.
                        Acure = NowInputPriceSeq(txtCcode.Text, seq_min, mibalJan, accrueJan)
                        ' When the checked rows span more than one sequence, the deposit covers
                        ' the range seq_min to seq_max. A single sequence, or no checked row
                        ' (seq_min 99, seq_max 0), uses the single-sequence call.
                        If seq_min <> seq_max And seq_min < seq_max Then
                            fNowIpgum = NowInputPriceSeqMulti(txtCcode.Text, seq_min, seq_max, mibalJan, accrueJan)
                        Else
                            fNowIpgum = NowInputPriceSeqNow(txtCcode.Text, seq_min, mibalJan, accrueJan)
                        End If
                    End If
                Else
                    fNowIpgum = NowInputPrice2(txtCcode.Text, mibalJan, accrueJan)
                End If

                PrinterControl.PrinterPrint("------------------------------------------" & Chr(13) & Chr(10))

                '현재 입금액
                If ChkAT970Prt_Remo_Opt = "True" Then
                    ' The deposit line prints only when its own option is "True", but the value is
                    ' fetched whatever that option says.
                    PrinterControl.PrinterPrint("    입금액: " & Format(fNowIpgum, "#,##0.###").PadLeft(30) & Chr(13) & Chr(10))
                End If

                '이전미수
                If ChkAT970Prt_Omisu_Opt = "True" Then

                    If m_sTblnm <> "sale" Or g_DBver < "002" Then
                        PrinterControl.PrinterPrint("전  미수액: " & Format(fOmisu, "#,##0.###").PadLeft(30) & Chr(13) & Chr(10))
                    Else
                        ' On the sequence path the previous receivable adds earlier sales and
                        ' removes Acure. Example: 30000 + 1000 - 2000 = 29000.
                        PrinterControl.PrinterPrint("전  미수액: " & Format(fOmisu + pre_mibulunpaid - Acure, "#,##0.###").PadLeft(30) & Chr(13) & Chr(10))
                    End If
                End If

                '현재미수
                If ChkAT970Prt_Nmisu_Opt = "True" Then
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then
                        ' Example: subtotal 7000, previous balance 30000 and deposit 5000 give a
                        ' current receivable of 32000.
                        mibulunpaid = fTongmagam + fOmisu - fNowIpgum
                    Else
                        ' Same sum plus earlier sales minus Acure. With the figures above,
                        ' pre_mibulunpaid 1000 and Acure 2000, the result is 31000.
                        mibulunpaid = fTongmagam + fOmisu - fNowIpgum + pre_mibulunpaid - Acure
                    End If
                    PrinterControl.PrinterPrint("현  미수액: " & Format(mibulunpaid, "#,##0.###").PadLeft(30) & Chr(13) & Chr(10))
                End If

                ' The account number comes from the option store, with an empty default.
                sPrtAccountNum = GetOptionValue("AccountNum", "")

                If ChkAT970Prt_Bank_Opt = "True" Then
                    PrinterControl.PrinterPrint("계좌  번호: " & sPrtAccountNum & Chr(13) & Chr(10))
                End If
            End If

            If ChkAT970Prt_Memo_Opt = "True" Then
                ' The memo block, including its rule line, is skipped entirely when the memo text
                ' is empty.
                If PrintMemo_Opt <> "" Then
                    PrinterControl.PrinterPrint("==========================================" & Chr(13) & Chr(10))
                    PrinterControl.PrinterPrint(PrintMemo_Opt & Chr(13) & Chr(10))
                End If
            End If
            '=====================================================
            '서명
            '=====================================================
            If ChkAT970Prt_Sign_Opt = "True" Then
                ' Leaves blank lines above and below the larger "signature" label as space to
                ' sign.
                PrinterControl.PrinterPrint("==========================================" & Chr(13) & Chr(10))
                PrinterControl.PrinterPrint(Chr(13) & Chr(10))
                PrinterControl.PrinterSetFontSize(2004, 2000)
                PrinterControl.PrinterPrint("서명 : " & Chr(13) & Chr(10))
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterPrint(Chr(13) & Chr(10))
                PrinterControl.PrinterPrint("==========================================" & Chr(13) & Chr(10))
            End If

            ' Feeds the number of blank lines held in OPT_PrtBlank. Val turns non-numeric text
            ' into 0, which means no extra feed.
            PrinterControl.PrinterLineFeed(Val(OPT_PrtBlank))

            '출력 시작
            Dim lStatus As Integer

            ' Waits for the queued output to finish, then clears the flag before closing, so the
            ' outer Finally does not close the printer a second time.
            lStatus = PrinterControl.PrinterWaitComplete()
            bPrinterOpen = False

            ' Every status closes the printer. 1017 adds a "no paper" message and 1018 adds the
            ' overhead error message.
            If lStatus = 999 Then
                PrinterControl.PrinterClose()
            ElseIf lStatus = 1017 Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
            ElseIf lStatus = 1018 Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
            Else
                PrinterControl.PrinterClose()
            End If


        Catch ex As Exception
            ' Any failure from the queries, the grid or the printer calls ends here with just its
            ' message. Cleanup is left to Finally.
            MessageBox.Show(ex.Message)
        Finally
            ' The reader is closed only if it still exists and is open, since the normal path has
            ' already closed it.
            If Not MyDataReader Is Nothing AndAlso Not MyDataReader.IsClosed Then
                MyDataReader.Close()
            End If
            ' Closes the printer only when an exception left it open between PrinterOpen and
            ' PrinterWaitComplete.
            If bPrinterOpen Then
                PrinterControl.PrinterClose()
            End If


        End Try


    End Sub


End Class
