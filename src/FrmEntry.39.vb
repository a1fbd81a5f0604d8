' Prints a sale or purchase slip for the customer in txtCcode on a receipt printer driven through
' PrinterControl. Prt_STM_Series first reads the office's own customer row (part 9) and the
' trading customer's row. It then opens the printer, prints the header blocks chosen by the
' ChkAT970Prt_* options, and walks the ticked rows of DGTrade twice: once for non-negative
' quantities and once for negative ones. The line amounts it adds up feed the total and the
' balance lines, and those lines also use extra sequence-based figures when the table is "sale"
' and g_DBver is "002" or later. The printer is opened once, waited on and closed at the end, and
' the outer Catch closes it on any exception.
Imports System.Data.SqlServerCe
Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

#Region "StarMicronics STM-Series prt"
    ''' <summary>
    ''' Builds the whole slip in one pass. Every option flag is compared to the string "True", so
    ''' any other text, including "true", counts as off.
    ''' </summary>
    Private Sub Prt_STM_Series()

        Dim iARSent_Tot As Double

        ' Holds the bold offset added to 2000 in PrinterSetBold: 2 when OPT_PrtBold is "True",
        ' else 0, giving 2002 or 2000.
        Dim bPrtBold As Int64
        Dim GiJunMulCntNow As Double
        Dim nMinSeq As Integer
        Dim nMaxSeq As Integer
        Dim nResult As Integer
        Dim m_mibultotal As Double

        Dim i As Integer
        Dim sDanga As String
        Dim sQty As String
        Dim TotAmount As String
        Dim dTotAmount As Double

        Dim sRemo1 As Double
        Dim sRemo2 As Double

        Dim sNmisu As Double

        Dim sGanJong As String

        Dim dPmisu As Double

        Dim dARSent_Tot As Double
        Dim dARSent As Double
        Dim nGanCnt As Integer
        Dim sGanImgPath As String

        Dim sData As String = ""
        Dim strImgPath(2) As Byte

        Dim ssql As String
        Dim sPrintData As String = ""

        Dim reader As SqlCeDataReader = Nothing
        ' Set only after PrinterOpen returns, so the outer Catch closes the printer only when it
        ' was actually opened.
        Dim bPrtOpen As Boolean = False

        Try

            'STM_Series_prt
            Dim X As Integer
            Dim aline As Integer
            Dim sBuf As String

            Dim dSaleTot As Double
            Dim dDanga As Double
            Dim sB_Code As String 'bar code
            Dim sTran As String
            Dim sPrintChk As Integer
            Dim saveChk As Decimal
            Dim x_name As String
            Dim x_owner As String
            Dim x_addr As String
            Dim x_addr2 As String
            Dim x_tel As String
            Dim x_sano As String

            Dim u_name As String
            Dim u_owner As String
            Dim u_addr As String
            Dim u_addr2 As String
            Dim u_tel As String
            Dim sQuery As String
            Dim nCntSigJanggi As Integer
            Dim RowData_Cnt As Integer
            Dim strDanga As String
            Dim strQty As String

            Dim DR As Integer
            Dim aErr As Int32
            Dim Danga As String
            Dim Memo As String
            Dim QtyCal As String
            Dim dcCal As String
            Dim Qty As String
            Dim dc As String
            Dim Amt As String
            Dim str_col1 As String
            Dim str_col2 As String
            Dim str_col3 As String
            Dim str_col4 As String
            Dim str_col5 As String
            Dim str_col6 As String

            Dim i7 As Int32
            Dim j7 As Integer
            Dim xline As Int32
            Dim sMisu_ As Double
            Dim m_sY4Down As String
            Dim m_sY4Up As String
            Dim m_sX4Down As String
            Dim m_sX4Up As String
            Dim m_sAftTotal As String

            Dim Item1 As String
            Dim Item2 As String

            Dim sCname As String
            Dim sConame As String
            Dim sCaddr1 As String
            Dim sCaddr2 As String
            Dim sCtel1 As String

            Dim sXname As String
            Dim sXaddr1 As String
            Dim sXaddr2 As String
            Dim SXtel1 As String
            Dim sSano As String

            Dim sBank_Q As String

            Dim sCcod As String
            Dim m_U_Q As Double
            Dim sPhon As String
            Dim sBus_No As String
            Dim sPhp As String
            Dim nLastLine As Int32
            Dim nLine As Int32
            Dim sMemo As String
            Dim Queryitem1 As String
            Dim Queryitem2 As String
            Dim sQuery1 As String

            Dim sTotal_Y1 As String
            Dim sremo_Y1 As Double

            Dim sNmisu_Y1 As Double

            '##########Print#############
            '공급자 정보 

            sQuery = ""

            sQuery = sQuery & " SELECT compname, ceoname, addr1, addr2, telno1, compsn  "
            sQuery = sQuery & " FROM customer "
            sQuery = sQuery & " WHERE part = 9"

            ' A SelectGongOfficeCode_Opt of 0 means no office was picked, so the logged-in office
            ' code g_nOcode selects the supplier row instead.
            If SelectGongOfficeCode_Opt = 0 Then
                sQuery = sQuery & " AND code = '" & g_nOcode & "' "
            Else
                sQuery = sQuery & " AND code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If

            ' GetSqlReader fills reader. The result of Read is not checked, so a query that
            ' returns no row makes reader.Item throw, and the outer Catch shows that error.
            GetSqlReader(sQuery, reader)
            If Not reader Is Nothing Then
                reader.Read()

                ' The staff name printed on the slip comes from the logged-in user, not from the
                ' customer table.
                u_name = g_sUsernm 'chg

                x_name = CType(reader.Item(0), String)
                x_owner = CType(reader.Item(1), String)
                x_addr = CType(reader.Item(2), String)
                x_addr2 = CType(reader.Item(3), String)
                x_tel = CType(reader.Item(4), String)
                x_sano = CType(reader.Item(5), String)
                reader.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            '공급받는자 정보
            sQuery = ""
            sQuery = sQuery & "SELECT compname, ceoname, addr1, addr2,  telno1, curn_baln_buy, curn_baln_sale "
            sQuery = sQuery & " FROM customer "
            ' Single quotes in the customer code are doubled so that the code stays one SQL string
            ' literal. The part <> 9 filter keeps the office's own row out of the match.
            sQuery = sQuery & " WHERE code= '" & txtCcode.Text.Replace("'", "''") & "'"
            sQuery = sQuery & " AND part <> 9 "

            GetSqlReader(sQuery, reader)
            If Not reader Is Nothing Then
                reader.Read()
                sCname = CType(reader.Item(0), String)
                sConame = CType(reader.Item(1), String)
                sCaddr1 = CType(reader.Item(2), String)
                sCaddr2 = CType(reader.Item(3), String)
                sCtel1 = CType(reader.Item(4), String)
                ' Opening balance is curn_baln_sale minus curn_baln_buy. For example, 50,000 sold
                ' and 20,000 bought give 30,000. It is printed as the previous balance and is
                ' carried into the current balance.
                sMisu_ = CDbl(reader.Item(6) - reader.Item(5))
                reader.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            If OPT_PrtBold = "True" Then
                bPrtBold = 2
            Else
                bPrtBold = 0
            End If

            '프린터 Open 
            PrinterControl.PrinterOpen()
            ' Barcode, font language and line spacing are set once here, before any text, and the
            ' language is set back with PrinterSetFontLang(2012) after printing completes.
            bPrtOpen = True

            ' 바코드 높이 50 
            PrinterControl.PrinterSetBarCodeHeight(50)

            ' 바코드 바 폭 
            PrinterControl.PrinterSetBarCodeWidth(2211)

            ' 바코드에 텍스트 출력 설정 
            PrinterControl.PrinterSetBarcodeText(2222)

            ' 언어 셋팅 
            PrinterControl.PrinterSetFontLang(2013)

            PrinterControl.PrinterSetSpacingLine(50)

            ' Each header block below is printed only when its option string is "True". They print
            ' in the fixed order title, time, office block, customer block, slip type.
            If ChkAT970Prt_Title_Opt = "True" Then

                ' 폰트 값 설정  
                PrinterControl.PrinterSetFont(2000, 2000, 2000, 2000, 2003)

                PrinterControl.PrinterSetFontSize(2004, 2005)

                ' 정렬 가운데 
                PrinterControl.PrinterSetAlign(2101)

                PrinterControl.PrinterPrint(m_sPrintTitle & vbCrLf)

            End If

            PrinterControl.PrinterLineFeed(1)

            If ChkAT970Prt_Time_Opt = "True" Then
                ' 폰트 값 설정  
                PrinterControl.PrinterSetFont(2000, 2000, 2000, 2000, 2000)
                ' 사이즈 설정
                PrinterControl.PrinterSetFontSize(2000, 2000)
                ' 정렬 기본 
                PrinterControl.PrinterSetAlign(2100)

                PrinterControl.PrinterLineFeed(1)
                PrinterControl.PrinterPrint("발행  일시: " & Format(Now(), "yyyy-MM-dd HH:mm") & vbCrLf)

            End If

            ' The office block shows the office row from the first query. When
            ' cbWhere.SelectedIndex is 1, its heading reads as the receiving party instead of the
            ' supplier.
            If ChkAT970Prt_Give_Opt = "True" Then
                '--------------------------
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("================================" & vbCrLf)

                ' Index 1 swaps the two headings: the office gets the receiving-party label here,
                ' and the customer block below gets the supplier label.
                If cbWhere.SelectedIndex = 1 Then
                    '--------------------------
                    PrinterControl.PrinterSetFontSize(2004, 2000)
                    PrinterControl.PrinterSetAlign(2101)
                    PrinterControl.PrinterPrint("공급받는자" & vbCrLf)
                    '-------------------------
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & vbCrLf)
                    '------------------------------------------------
                    PrinterControl.PrinterPrint("공급받는자: " & x_name & vbCrLf)
                Else
                    '--------------------------
                    PrinterControl.PrinterSetFontSize(2004, 2000)
                    PrinterControl.PrinterSetAlign(2101)
                    PrinterControl.PrinterPrint("공  급  자" & vbCrLf)
                    '-------------------------
                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & vbCrLf)
                    '------------------------------------------------
                    PrinterControl.PrinterPrint("공  급  자: " & x_name & vbCrLf)
                End If


                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("대  표  자: " & x_owner & vbCrLf)
                PrinterControl.PrinterPrint("담  당  자: " & u_name & vbCrLf)
                PrinterControl.PrinterPrint("담당자  hp: " & x_tel & vbCrLf)
                PrinterControl.PrinterPrint("주      소: " & x_addr & x_addr2 & vbCrLf)
                PrinterControl.PrinterPrint("전화  번호: " & x_tel & vbCrLf)

            End If

            If ChkAT970Prt_Recive_Opt = "True" Then
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                ' Bold is switched only in the customer block and is not reset here, so it stays
                ' in effect for the text printed after it.
                PrinterControl.PrinterSetBold(2000 + bPrtBold)
                PrinterControl.PrinterPrint("================================" & vbCrLf)

                PrinterControl.PrinterSetFontSize(2004, 2000)
                PrinterControl.PrinterSetAlign(2101)

                ' Mirrors the office block: with index 1 the customer is labeled supplier, and
                ' with any other index it is labeled receiving party.
                If cbWhere.SelectedIndex = 1 Then
                    PrinterControl.PrinterSetFontSize(2004, 2000)
                    PrinterControl.PrinterSetAlign(2101)
                    PrinterControl.PrinterPrint("공  급  자" & vbCrLf)

                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & vbCrLf)

                    PrinterControl.PrinterPrint("공  급  자: " & sCname & vbCrLf)
                Else
                    PrinterControl.PrinterSetFontSize(2004, 2000)
                    PrinterControl.PrinterSetAlign(2101)
                    PrinterControl.PrinterPrint("공급받는자" & vbCrLf)

                    PrinterControl.PrinterSetFontSize(2000, 2000)
                    PrinterControl.PrinterSetAlign(2100)
                    PrinterControl.PrinterPrint("================================" & vbCrLf)

                    PrinterControl.PrinterPrint("공급받는자: " & sCname & vbCrLf)
                End If


                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("대  표  자: " & sConame & vbCrLf)
                PrinterControl.PrinterPrint("주      소: " & sCaddr1 & sCaddr2 & vbCrLf)
                PrinterControl.PrinterPrint("전화  번호: " & sCtel1 & vbCrLf)

            End If

            ' Always printed. The slip type heading is chosen by m_sTblnm: "sale" prints the sales
            ' heading and any other table prints the purchase heading.
            If True Then
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("================================" & vbCrLf)

                PrinterControl.PrinterSetFontSize(2004, 2000)
                PrinterControl.PrinterSetAlign(2101)

                'Q_type
                If m_sTblnm = "sale" Then
                    PrinterControl.PrinterPrint("판      매" & vbCrLf)
                Else
                    PrinterControl.PrinterPrint("구      매" & vbCrLf)
                End If

                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("================================" & vbCrLf)

            End If

            ' The column caption is tied to the same option as the item lines, so the caption and
            ' the lines appear or vanish together.
            If ChkAT970Prt_Sale1_Opt = "True" Then
                PrinterControl.PrinterPrint("상품명/규격      수량       소계" & vbCrLf)
            End If
            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)

            ' Running totals start at zero. dARSent_Tot collects line amounts from the first pass
            ' and dARSent from the second pass.
            dSaleTot = 0
            dTotAmount = 0
            dPmisu = 0
            dARSent_Tot = 0
            dARSent = 0
            sPrintChk = 0

            Memo = PrintDangaNot_Opt
            Dim QtyCal1 As String
            Dim dcCal1 As String

            sQty = PrintQutNot_Opt
            nGanCnt = 0

            ' Counts the ticked rows into nGanCnt. Like the item passes, the loop stops at
            ' m_RowCount - 2, so row m_RowCount - 1 is never read.
            For i7 = 0 To m_RowCount - 2
                If DGTrade(i7, 0) = "√" Then
                    nGanCnt = nGanCnt + 1
                End If
            Next i7


            ' First pass: only ticked rows whose quantity is zero or more. Rows with negative
            ' quantities are left for the second pass, so they print after all ordinary lines.
            For i7 = 0 To m_RowCount - 2
                If DGTrade(i7, 0) = "√" Then

                    ' The string comparison picks the grid layout. Purchase slips, or sale slips
                    ' on an older DB, use column 5 for quantity, 6 for unit price and 7 for
                    ' discount. The other branch reads each of these one column to the right.
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then

                        '매출
                        If Val(DGTrade(i7, 5).ToString.Replace(",", "")) >= 0 Then

                            ' Commas are stripped, and a zero quantity is replaced by "1", so a
                            ' blank-priced line still counts as one unit.
                            str_col5 = IIf(Trim(DGTrade(i7, 5).ToString.Replace(",", "")) = "0", "1", DGTrade(i7, 5).ToString.Replace(",", ""))
                            str_col4 = IIf(Trim(DGTrade(i7, 4).ToString.Replace(",", "")) = "0", "1", DGTrade(i7, 4).ToString.Replace(",", ""))
                            str_col3 = IIf(Trim(DGTrade(i7, 3).ToString.Replace(",", "")) = "0", "1", DGTrade(i7, 3).ToString.Replace(",", ""))

                            str_col6 = Trim(DGTrade(i7, 6).ToString.Replace(",", ""))
                            Item2 = Trim(DGTrade(i7, 7.ToString.Replace(",", "")))

                            ' When cbWhere.SelectedIndex is 0 the discount column is ignored and
                            ' treated as 0.
                            If cbWhere.SelectedIndex = 0 Then
                                Item2 = 0
                            End If

                            'real check
                            dTotAmount = Format((CDbl(str_col5) * CDbl(str_col6)) - CDbl(Item2), "#,##0.###")

                            dARSent_Tot = dARSent_Tot + dTotAmount

                            Queryitem1 = HLeft(DGTrade(i7, 1), 8, False)  '품번
                            Queryitem2 = HLeft(DGTrade(i7, 2), 7, False)  '품격

                            '-----------------

                            Item1 = HLeft(DGTrade(i7, 11), 29, False)

                            ' Item label is "code/spec" from columns 1 and 2, cut to 16 by HLeft
                            ' to fill the name column of the 32-character line.
                            sPrintData = HLeft(DGTrade(i7, 1) & "/" & DGTrade(i7, 2), 16, False)

                            '--------------------------''''''''''''''''''''''''''''
                            '40 COLUMS
                            'Memo&& qty,price1,amount 
                            '                     :       상품명/규격         수량      소계 
                            '                     :       SMCUXXX9999/소파3         1    3,123,123
                            '--------------------------'''''''''''''''''''''''''''

                            If ChkAT970Prt_Sale1_Opt = "True" Then
                                ' The label is cut to 16, then the quantity is right-aligned
                                ' in 5 characters and the amount in 11. PadLeft never truncates,
                                ' so a wider number lengthens the line.
                                PrinterControl.PrinterPrint(sPrintData & Format(str_col5, "").PadLeft(5) & Format(dTotAmount, "#,##0.###").PadLeft(11) & vbCrLf)
                            End If

                            ' Counts printed lines, whether or not the item-line option let them
                            ' reach the printer.
                            sPrintChk = sPrintChk + 1

                        End If
                    Else '입고
                        ' Sale layout on DB "002" or later: quantity is tested in column 6 because
                        ' column 1 carries the sequence number read later for iBaseSeq.
                        If Val(DGTrade(i7, 6).ToString.Replace(",", "")) >= 0 Then

                            str_col6 = IIf(Trim(DGTrade(i7, 6).ToString.Replace(",", "")) = "0", "1", DGTrade(i7, 6).ToString.Replace(",", ""))
                            str_col5 = IIf(Trim(DGTrade(i7, 5).ToString.Replace(",", "")) = "0", "1", DGTrade(i7, 5).ToString.Replace(",", ""))
                            str_col4 = IIf(Trim(DGTrade(i7, 4).ToString.Replace(",", "")) = "0", "1", DGTrade(i7, 4).ToString.Replace(",", ""))

                            ' In this layout the unit price is column 7 and the discount column 8,
                            ' and the item label uses columns 2 and 3.
                            str_col3 = Trim(DGTrade(i7, 7).ToString.Replace(",", ""))
                            Item2 = Trim(DGTrade(i7, 8.ToString.Replace(",", "")))

                            If cbWhere.SelectedIndex = 0 Then
                                Item2 = 0
                            End If

                            'real check
                            dTotAmount = Format((CDbl(str_col6) * CDbl(str_col3)) - CDbl(Item2), "#,##0.###")

                            dARSent_Tot = dARSent_Tot + dTotAmount

                            Queryitem1 = HLeft(DGTrade(i7, 2), 8, False)  '품번
                            Queryitem2 = HLeft(DGTrade(i7, 3), 7, False)  '품격

                            '-----------------
                            Item1 = HLeft(DGTrade(i7, 12), 29, False)

                            sPrintData = HLeft(DGTrade(i7, 2) & "/" & DGTrade(i7, 3), 16, False)
                            '--------------------------''''''''''''''''''''''''''''
                            '40 COLUMS
                            'Memo&& qty,price1,amount 
                            '                     :       상품명/규격         수량      소계 
                            '                     :       SMCUXXX9999/소파3         1    3,123,123
                            '--------------------------'''''''''''''''''''''''''''


                            If ChkAT970Prt_Sale1_Opt = "True" Then
                                PrinterControl.PrinterPrint(sPrintData & Format(str_col6, "").PadLeft(5) & Format(dTotAmount, "#,##0.###").PadLeft(11) & vbCrLf)
                            End If

                            sPrintChk = sPrintChk + 1
                        End If
                    End If

                End If
            Next i7


            ' Second pass: the same ticked rows, now only those with a negative quantity. Their
            ' amounts go into dARSent and not into dARSent_Tot.
            For i7 = 0 To m_RowCount - 2
                If DGTrade(i7, 0) = "√" Then

                    If m_sTblnm <> "sale" Or g_DBver < "002" Then

                        '매출
                        If Val(DGTrade(i7, 5).ToString.Replace(",", "")) < 0 Then

                            ' The zero-to-"1" replacement works on the raw cell text here. Commas
                            ' are stripped only for the price and discount cells.
                            str_col5 = IIf(Trim(DGTrade(i7, 5).ToString) = "0", "1", DGTrade(i7, 5).ToString)
                            str_col4 = IIf(Trim(DGTrade(i7, 4).ToString) = "0", "1", DGTrade(i7, 4).ToString)
                            str_col3 = IIf(Trim(DGTrade(i7, 3).ToString) = "0", "1", DGTrade(i7, 3).ToString)

                            str_col6 = Trim(DGTrade(i7, 6).ToString.Replace(",", ""))
                            Item2 = Trim(DGTrade(i7, 7.ToString.Replace(",", "")))

                            If cbWhere.SelectedIndex = 0 Then
                                Item2 = 0
                            End If

                            'real check
                            dTotAmount = Format((CDbl(str_col5) * CDbl(str_col6)) - CDbl(Item2), "#,##0.###")

                            ' With a negative quantity the amount is usually negative. For
                            ' example, -2 × 1,000 gives -2,000 added to dARSent.
                            dARSent = dARSent + dTotAmount

                            Queryitem1 = HLeft(DGTrade(i7, 1), 29, False)  '품번
                            Queryitem2 = HLeft(DGTrade(i7, 2), 29, False)  '품격

                            '-----------------
                            Item1 = HLeft(DGTrade(i7, 11), 29, False)

                            ' Same 16-character label and column widths as the first pass, so
                            ' returned items line up under ordinary items.
                            sTotal_Y1 = HLeft(DGTrade(i7, 1) & "/" & DGTrade(i7, 2), 16, False)

                            '--------------------------''''''''''''''''''''''''''''
                            '40 COLUMS
                            'Memo&& qty,price1,amount 
                            '                     :       상품명/규격         수량      소계 
                            '                     :       SMCUXXX9999/소파3         1    3,123,123
                            '--------------------------'''''''''''''''''''''''''''


                            If ChkAT970Prt_Sale1_Opt = "True" Then
                                PrinterControl.PrinterPrint(sTotal_Y1 & Format(str_col5, "").PadLeft(5) & Format(dTotAmount, "#,##0.###").PadLeft(11) & vbCrLf)
                            End If

                            sPrintChk = sPrintChk + 1
                        End If
                    Else '입고
                        If Val(DGTrade(i7, 6).ToString.Replace(",", "")) < 0 Then


                            str_col6 = IIf(Trim(DGTrade(i7, 6).ToString.Replace(",", "")) = "0", "1", DGTrade(i7, 6).ToString.Replace(",", ""))
                            str_col5 = IIf(Trim(DGTrade(i7, 5).ToString.Replace(",", "")) = "0", "1", DGTrade(i7, 5).ToString.Replace(",", ""))
                            str_col4 = IIf(Trim(DGTrade(i7, 4).ToString.Replace(",", "")) = "0", "1", DGTrade(i7, 4).ToString.Replace(",", ""))

                            str_col3 = Trim(DGTrade(i7, 7).ToString.Replace(",", ""))
                            Item2 = Trim(DGTrade(i7, 8.ToString.Replace(",", "")))

                            If cbWhere.SelectedIndex = 0 Then
                                Item2 = 0
                            End If

                            'real check
                            dTotAmount = Format((CDbl(str_col6) * CDbl(str_col3)) - CDbl(Item2), "#,##0.###")

                            dARSent = dARSent + dTotAmount

                            Queryitem1 = HLeft(DGTrade(i7, 2), 29, False)  '품번
                            Queryitem2 = HLeft(DGTrade(i7, 3), 29, False)  '품격

                            '-----------------
                            Item1 = HLeft(DGTrade(i7, 12), 29, False)

                            sTotal_Y1 = HLeft(DGTrade(i7, 2) & "/" & DGTrade(i7, 3), 16, False)

                            '--------------------------''''''''''''''''''''''''''''
                            '40 COLUMS
                            'Memo&& qty,price1,amount 
                            '                     :       상품명/규격         수량      소계 
                            '                     :       SMCUXXX9999/소파3         1    3,123,123
                            '--------------------------'''''''''''''''''''''''''''

                            If ChkAT970Prt_Sale1_Opt = "True" Then
                                PrinterControl.PrinterPrint(sTotal_Y1 & Format(str_col6, "").PadLeft(5) & Format(dTotAmount, "#,##0.###").PadLeft(11) & vbCrLf)
                            End If

                            sPrintChk = sPrintChk + 1
                        End If
                    End If
                End If
            Next i7

            'end-line
            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("================================" & vbCrLf)

            ' 소계 
            If ChkAT970Prt_Total_Opt = "True" Then


                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterSetFontSize(2004, 2000)

                ' Total takes the absolute value of the second-pass sum away from the first-pass
                ' sum. For example, 10,000 and -2,000 give 8,000.
                PrinterControl.PrinterPrint("합계: " & Format(dARSent_Tot - Math.Abs(dARSent), "#,##0.###").PadLeft(10) & vbCrLf)

                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterSetAlign(2100)
                PrinterControl.PrinterPrint("--------------------------------" & vbCrLf)


            End If

            Dim iBaseSeq As Integer
            Dim iMaxSeq As Integer

            ' Sale slips on DB version "002" or later find the lowest and highest ticked sequence;
            ' e.g. ticked sequences 3 and 5 give 3 and 5. With nothing ticked they are 99
            ' and 0.
            If m_sTblnm = "sale" And g_DBver >= "002" Then
                ' Starting at Integer.MaxValue lets the first ticked sequence always replace it. A
                ' value still at MaxValue after the loop means nothing was ticked.
                iBaseSeq = Integer.MaxValue
                iMaxSeq = 0

                For i = 0 To m_RowCount - 2
                    If DGTrade(i, 0) = "√" Then
                        ' Column 1 holds the sequence number in this layout, and Val turns
                        ' non-numeric text into 0.
                        If iBaseSeq > Val(DGTrade(i, 1)) Then iBaseSeq = Val(DGTrade(i, 1))
                        If iMaxSeq < Val(DGTrade(i, 1)) Then iMaxSeq = Val(DGTrade(i, 1))
                    End If
                Next
                If iBaseSeq = Integer.MaxValue Then iBaseSeq = 99

                Try
                    ssql = ""
                    ssql &= "SELECT sum(total) as total "
                    ssql &= " FROM sale "
                    ssql &= " WHERE ccode = '" & txtCcode.Text.Replace("'", "''") & "'"
                    ' Sums the totals of this customer's earlier sale slips, those with a sequence
                    ' number below the lowest ticked one. For example, with iBaseSeq 3, sequences
                    ' 1 and 2 are summed.
                    ssql &= " AND seq < " & iBaseSeq

                    GetSqlReader(ssql, reader)
                    If Not reader Is Nothing Then
                        ' SUM returns one row, so the loop reads it once. A NULL sum gives empty
                        ' text, which Val turns into 0.
                        Do While reader.Read()
                            iARSent_Tot = Val(reader("total").ToString)

                        Loop
                    Else
                        iARSent_Tot = 0
                    End If
                Catch ex As Exception
                    ' A query error is shown but does not stop the slip. Printing continues with
                    ' whatever iARSent_Tot holds.
                    MessageBox.Show(ex.Message)
                Finally
                    If Not reader Is Nothing Then reader.Close()
                End Try

            End If

            ' Balance lines print for every sale slip, and for purchase slips only when the
            ' ChkMibulUse option is "True".
            If m_sTblnm = "sale" Or GetOptionValue("ChkMibulUse", "False") = "True" Then

                sremo_Y1 = 0
                sNmisu_Y1 = 0


                ' CBool on the option text: "True" or "False" pick the branch, and any other text
                ' throws into the outer Catch.
                If CBool(GetOptionValue("ChkSeqInputPrice", "True")) Then
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then
                        sRemo1 = NowInputPrice2(txtCcode.Text, sremo_Y1, sNmisu_Y1)
                    Else
                        ' dDanga is set only in this branch. In the other paths it keeps its
                        ' default of 0, so the later "- dDanga" terms change nothing there.
                        dDanga = NowInputPriceSeq(txtCcode.Text, iBaseSeq, sremo_Y1, sNmisu_Y1)

                        ' Chooses the amount-received lookup by how many sequences were ticked:
                        ' one sequence, a range from iBaseSeq to iMaxSeq, or otherwise the
                        ' base-only call. The nothing-ticked case (99 and 0) falls into the
                        ' base-only call.
                        If iBaseSeq = iMaxSeq Then
                            sRemo1 = NowInputPriceSeqNow(txtCcode.Text, iBaseSeq, sremo_Y1, sNmisu_Y1)
                        ElseIf iBaseSeq < iMaxSeq Then
                            sRemo1 = NowInputPriceSeqMulti(txtCcode.Text, iBaseSeq, iMaxSeq, sremo_Y1, sNmisu_Y1)
                        Else
                            sRemo1 = NowInputPriceSeqNow(txtCcode.Text, iBaseSeq, sremo_Y1, sNmisu_Y1)
                        End If
                    End If
                Else
                    sRemo1 = NowInputPrice2(txtCcode.Text, sremo_Y1, sNmisu_Y1)
                End If

                If ChkAT970Prt_Remo_Opt = "True" Then
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then
                        ' Purchase and older-DB slips label sRemo1 as today's payment out, and
                        ' newer sale slips label it as today's amount received.
                        PrinterControl.PrinterPrint("당일출금액: " & Format(sRemo1, "#,##0.###").PadLeft(20) & vbCrLf)
                    Else
                        PrinterControl.PrinterPrint("당일입금액: " & Format(sRemo1, "#,##0.###").PadLeft(20) & vbCrLf)
                    End If
                End If

                If ChkAT970Prt_Omisu_Opt = "True" Then
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then
                        PrinterControl.PrinterPrint("전  미불액: " & Format(sMisu_, "#,##0.###").PadLeft(20) & vbCrLf)
                    Else
                        ' Previous balance for newer sale slips adds the earlier slips' total and
                        ' subtracts dDanga. For example, 30,000 + 12,000 - 5,000 gives 37,000.
                        PrinterControl.PrinterPrint("전  미수액: " & Format(sMisu_ + iARSent_Tot - dDanga, "#,##0.###").PadLeft(20) & vbCrLf)
                    End If
                End If

                If ChkAT970Prt_Nmisu_Opt = "True" Then
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then
                        ' Current balance is both pass sums plus the opening balance minus today's
                        ' amount. For example, 10,000 - 2,000 + 30,000 - 3,000 gives 35,000.
                        sRemo2 = dARSent_Tot + dARSent + sMisu_ - sRemo1
                        PrinterControl.PrinterPrint("현  미불액: " & Format(sRemo2, "#,##0.###").PadLeft(20) & vbCrLf)
                    Else
                        ' Same as the other branch plus the earlier-slip adjustment, so current
                        ' minus previous equals the slip net minus today's amount.
                        sRemo2 = dARSent_Tot + dARSent + sMisu_ - sRemo1 + iARSent_Tot - dDanga
                        PrinterControl.PrinterPrint("현  미수액: " & Format(sRemo2, "#,##0.###").PadLeft(20) & vbCrLf)
                    End If
                End If

                ' Account number is read from the options every time but printed only when the
                ' bank option is "True"; an unset option yields an empty string.
                sBank_Q = GetOptionValue("AccountNum", "")
                If ChkAT970Prt_Bank_Opt = "True" Then
                    PrinterControl.PrinterPrint("계좌  번호: " & sBank_Q & vbCrLf)
                End If
            End If

            'print any memo
            If ChkAT970Prt_Memo_Opt = "True" Then
                '--------------------------
                PrinterControl.PrinterPrint("================================" & vbCrLf)

                ' The memo text comes from the PrintMemo_Opt option and is printed as one line of
                ' text.
                PrinterControl.PrinterPrint(PrintMemo_Opt & vbCrLf)

            End If

            If ChkAT970Prt_Sign_Opt = "True" Then
                '--------------------------
                PrinterControl.PrinterPrint("================================" & vbCrLf)

                PrinterControl.PrinterPrint(vbCrLf)

                '--------------------------
                PrinterControl.PrinterSetFontSize(2004, 2000)
                ' The signature caption uses the same font size call as the section headings. The
                ' next call sets the size back before the blank line and closing rule.
                PrinterControl.PrinterPrint("서명 : " & vbCrLf)
                '--------------------------
                PrinterControl.PrinterSetFontSize(2000, 2000)
                PrinterControl.PrinterPrint(vbCrLf)

                '--------------------------
                PrinterControl.PrinterPrint("================================" & vbCrLf)

            End If


            ' ############## printer complete  / close
            ' ######
            ' ######   여백
            PrinterControl.PrinterLineFeed(Val(OPT_PrtBlank))

            ' ####### Dll_PrinterWaitComplete 함수는  프린터 버퍼가 BUSY 일경우 ESC + Z를 보내어 출력 완료후 다시 프린터를
            ' #######    사용할수 있게 
            nResult = PrinterControl.PrinterWaitComplete()

            ' 언어 셋팅 
            PrinterControl.PrinterSetFontLang(2012)

            ' The result of PrinterWaitComplete decides the close. 999 closes quietly, while 1017
            ' and 1018 close the printer and then show the matching error message.
            If nResult = 999 Then
                PrinterControl.PrinterClose()
                Exit Sub
            ElseIf nResult = 1017 Then
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
                Exit Sub
            ElseIf nResult = 1018 Then

                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
                Exit Sub
            End If

        Catch ex As Exception
            ' Closes only if PrinterOpen succeeded. An exception thrown before that point shows
            ' its message without touching the printer.
            If bPrtOpen Then PrinterControl.PrinterClose()
            MessageBox.Show(ex.Message)
        Finally

        End Try

    End Sub

#End Region

End Class
