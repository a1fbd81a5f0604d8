' Prints a trade slip for the checked rows of the DGTrade grid on a Bluebird BIP printer, 32
' characters to a line. It first reads the own company row (part 9) and the customer named in
' txtCcode from the customer table. It then opens the printer and prints the supplier and receiver
' blocks, one or two lines per checked row, the subtotals, the payment and balance lines, and the
' optional account, memo and signature sections, each switched by a ChkAT970Prt_*_Opt string
' compared with "True". When m_sTblnm is "sale" and g_DBver is at least "002", every grid field
' sits one column further right, and the balances also take in sale totals and modMain payment
' lookups keyed by the row seq numbers.
Imports System.Data.SqlServerCe
Imports TORLAREX.ModYoil
Imports TORLAREX.ModDBFunc
Imports TORLAREX.ClsConst
Imports TORLAREX.ClsUtils
Imports TORLAREX.ModString
Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments: all input comes from form fields, grid cells and option globals, and
    ''' errors raised inside the Try are shown in a MessageBox instead of reaching the caller.
    ''' </summary>
    Private Sub BIP1300_JUMUN02()
        Dim Printer As New Bluebird.BIP.Printer.Printer
        Dim sPrintText As String = ""
        Dim sTitle(2) As Byte
        Dim nChg As Long
        Dim ii As Integer, i As Integer
        Dim sBanpum As String
        Dim sStanderd As String
        Dim SOugyulcha As String
        Dim sOugyulmyung As String
        Dim sExsonam As String
        Dim sJanda As Integer
        Dim sAka As String
        Dim sAka1 As Double
        Dim sPrice As Integer                                   '// 공급가/합계 합
        Dim sMemo3 As String
        Dim nTotalinit As Double       '합계
        Dim nPrice As Double       '합계
        Dim nTotal As Double        '총합
        Dim nTotalplus As Double    '정상 판매분만
        Dim nTotalminu As Double    '반품 판매분
        Dim nOmisu As Double                                    '//입금액
        Dim nOmisu2 As Double
        Dim nRecive As Double
        Dim dbReader As SqlCeDataReader = Nothing
        Dim sTxt As String
        Dim sUser As String
        Dim sPrintDanga As String
        Dim sPrintQut As String

        Dim sCompname2 As String
        Dim sCeoname2 As String
        Dim sAddr2_1 As String
        Dim sAddr2_2 As String
        Dim sTel2 As String

        Dim sCompname1 As String
        Dim sCeoname1 As String
        Dim sAddr1_1 As String
        Dim sAddr1_2 As String
        Dim sTel1 As String

        Dim iSeqStart As Integer
        Dim iSeqEnd As Integer
        Dim dTotalMinuend As Double
        Dim nOmisu3 As Double                                   '//미수액

        Dim sBarcode As String              '바코드
        Dim sGname As String
        Dim sSize As String
        Dim sUnit As String
        Dim sUnitcnt As String
        Dim sTxt3 As String = ""
        Dim dPrice As Double

        Dim nCount As Integer

        Dim nOmisuPrice As Double

        Try

            '------------------------------------------------------------------------------
            '// 거래처 데이터 가져오기 및 변수 설정
            '------------------------------------------------------------------------------

            '--------------------------------------------------
            '// 자사 회사 데이터 가져오기
            '--------------------------------------------------
            sTxt = ""
            sTxt += "SELECT compname, ceoname, addr1, addr2, telno1, compsn "
            sTxt += " FROM customer "
            sTxt += " WHERE part= 9"
            ' When SelectGongOfficeCode_Opt is 0 the global g_nOcode picks the own company row;
            ' any other value is used as the code itself.
            If SelectGongOfficeCode_Opt = 0 Then
                sTxt += " AND code = '" & g_nOcode & "' "
            Else
                sTxt += " AND code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If

            ' GetSqlReader hands the reader back through dbReader, and only its first row is used.
            GetSqlReader(sTxt, dbReader)

            If Not dbReader Is Nothing Then
                dbReader.Read()

                sUser = g_sUsernm
                sCompname1 = CStr(dbReader.Item(0))
                sCeoname1 = CStr(dbReader.Item(1))
                sAddr1_1 = CStr(dbReader.Item(2))
                sAddr1_2 = CStr(dbReader.Item(3))
                sTel1 = CStr(dbReader.Item(4))
                ' SOugyulcha holds the business number here, and the item loop later reuses it for
                ' the box count; this works only because the supplier block is printed before that
                ' loop overwrites it.
                SOugyulcha = CStr(dbReader.Item(5))

                dbReader.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            '--------------------------------------------------
            '// 거래처 회사 데이터 가져오기
            '--------------------------------------------------
            sTxt = ""
            sTxt += "SELECT compname, ceoname, addr1, addr2,  telno1, curn_baln_buy, curn_baln_sale "
            sTxt += " FROM customer "
            ' Single quotes in the customer code are doubled so the code stays one SQL string
            ' literal, and part <> 9 keeps the own company row out.
            sTxt += " WHERE code= '" & txtCcode.Text.Replace("'", "''") & "'"
            sTxt += " AND part <> 9 "

            GetSqlReader(sTxt, dbReader)

            If Not dbReader Is Nothing Then
                dbReader.Read()

                sCompname2 = CStr(dbReader.Item(0))
                sCeoname2 = CStr(dbReader.Item(1))
                sAddr2_1 = CStr(dbReader.Item(2))
                sAddr2_2 = CStr(dbReader.Item(3))
                sTel2 = CStr(dbReader.Item(4))
                ' The balance carried in is the sale balance minus the buy balance; e.g.
                ' curn_baln_sale 150,000 and curn_baln_buy 30,000 give nOmisu3 = 120,000.
                nOmisu3 = CDbl(dbReader.Item(6) - dbReader.Item(5))

                dbReader.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            ' nChg is passed as the text attribute of nearly every PrintText call, so OPT_PrtBold
            ' affects the whole slip except the lines that pass a fixed attribute.
            If OPT_PrtBold = "True" Then
                nChg = 1
            Else
                nChg = 0
            End If

            '-------------------------------------------------------------------------------

            '// 프린터 파라미터 정의

            If Printer.Open(0) = False Then                      '// 프린터 설정(0:블루투스 접속, 4:RS232C 접속)
                MessageBox.Show("Open Error")
                Exit Sub
            End If

            Printer.SetDensity(4)                               '// 프린터 진함 설정
            Printer.SetLineSpacing(24)                          '// 라인간격 설정
            Printer.RegisterFontType(2)                         '// 폰트 설정

            '-------------------------------------------------------------------------------
            '// 프린터  설정값
            '-------------------------------------------------------------------------------
            If ChkAT970Prt_Title_Opt = "True" Then          '// 타이틀 출력
                Printer.PrintText(m_sPrintTitle & vbCrLf, &H3A)
            End If
            Printer.PrintText(" " & vbCrLf, nChg)
            If ChkAT970Prt_Time_Opt = "True" Then           '// 발행  시간
                ' The issue time is the device clock at print time.
                Printer.PrintText("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf, nChg)
            End If
            If ChkAT970Prt_Give_Opt = "True" Then           '// 공급자
                Printer.PrintText("================================" & vbCrLf, nChg)
                Printer.PrintText("   공  급  자   " & vbCrLf, &H8 + nChg)
                Printer.PrintText("================================" & vbCrLf, nChg)
                Printer.PrintText("공  급  자: " & sCompname1 & vbCrLf, nChg)
                Printer.PrintText("사업자  NO: " & SOugyulcha & vbCrLf, nChg)
                Printer.PrintText("대  표  자: " & sCeoname1 & vbCrLf, nChg)
                Printer.PrintText("담  당  자: " & sUser & vbCrLf, nChg)
                Printer.PrintText("담당자  HP: " & g_sUserhp & vbCrLf, nChg)
                Printer.PrintText("주      소: " & sAddr1_1 & sAddr1_2 & vbCrLf, nChg)
                Printer.PrintText("전화  번호: " & sTel1 & vbCrLf, nChg)
            End If
            If ChkAT970Prt_Recive_Opt = "True" Then         '// 공급받는자
                Printer.PrintText("================================" & vbCrLf, nChg)
                Printer.PrintText("   공급받는자   " & vbCrLf, &H8 + nChg)
                Printer.PrintText("================================" & vbCrLf, nChg)
                Printer.PrintText("공급받는자: " & sCompname2 & vbCrLf, nChg)
                Printer.PrintText("대  표  자: " & sCeoname2 & vbCrLf, nChg)
                Printer.PrintText("주      소: " & sAddr2_1 & sAddr2_2 & vbCrLf, nChg)
                Printer.PrintText("전화  번호: " & sTel2 & vbCrLf, nChg)
            End If
            Printer.PrintText(" " & vbCrLf, nChg)


            '------------------------------------------------------------------------------
            '// 품목(구성품) 라인
            '------------------------------------------------------------------------------
            Printer.PrintText("================================" & vbCrLf, nChg)
            Printer.PrintText("    판    매    " & vbCrLf, &H8 + nChg)
            Printer.PrintText("================================" & vbCrLf, nChg)

            If ChkAT970Prt_Sale1_Opt = "True" Then          '// 인쇄 옵션(상품명/규격,금액)
                ' These header lines match the row formats below: the first option gives name/spec
                ' with the amount, the second the barcode with box, each and total counts.
                Printer.PrintText("상품명/규격                 합계" & vbCrLf, nChg)
            End If
            If ChkAT970Prt_Sale2_Opt = "True" Then          '// 인쇄 옵션(바코드,박스/낱개/총갯수)
                Printer.PrintText("바코드          박스/낱개/총수량" & vbCrLf, nChg)


            End If
            Printer.PrintText("--------------------------------" & vbCrLf, nChg)

            '------------------------------------------------------------------------------
            '// 판매 상품리스트
            '------------------------------------------------------------------------------
            nTotalinit = 0                 '합계
            nTotal = 0
            nTotalplus = 0
            nTotalminu = 0

            sPrintDanga = PrintDangaNot_Opt

            sPrintQut = PrintQutNot_Opt

            nCount = 0

            ' Checked rows are counted in a separate first pass because the count appears in the
            ' subtotal line after the list. Rows run from 0 to m_RowCount - 2, so the last of the
            ' m_RowCount rows is never read.
            For ii = 0 To m_RowCount - 2 Step 1
                If DGTrade.Item(ii, 0) = "√" Then
                    nCount = nCount + 1
                End If
            Next

            Dim nPrtCount As Integer = 0       '//프린터 출력 확인용

            For ii = 0 To m_RowCount - 2 Step 1
                If DGTrade.Item(ii, 0) = "√" Then
                    ' g_DBver is compared as text, so this test holds only while version strings
                    ' keep the same zero-padded three-digit form. In this branch the fields start
                    ' at column 1. In the other branch column 1 holds the seq number and every
                    ' field is one column further right.
                    If m_sTblnm <> "sale" Or g_DBver < "002" Then
                        If PrintBarcodeNot_Opt = "True" Then
                            sBarcode = ""         '//바코드 출력 않함
                        Else
                            sBarcode = PcodeToBcode(DGTrade.Item(ii, 11).ToString)                                            '// 바코드 조회
                        End If
                        ' sGname is the barcode passed through HLeft with width 15; with the box,
                        ' each and total counts padded to 5 and two spaces between, the row is
                        ' 15+5+5+2+5 = 32 characters, the width of the divider lines.
                        sGname = HLeft(sBarcode, 15, False)
                        SOugyulcha = CStr(DGTrade.Item(ii, 3))
                        sExsonam = CStr(DGTrade.Item(ii, 4))
                        sTxt = CStr(DGTrade.Item(ii, 5))                                '// 수량
                        ' Thousands separators are stripped before CDbl; a cell that is still not
                        ' numeric throws and jumps to the outer Catch after part of the slip has
                        ' already printed.
                        sAka1 = CDbl(Trim(DGTrade.Item(ii, 6).ToString.Replace(",", "")))
                        nPrice = CDbl(Trim(DGTrade.Item(ii, 7).ToString.Replace(",", "")))       '// 금액
                        nTotalinit = CDbl(Trim(DGTrade.Item(ii, 8).ToString.Replace(",", "")))
                        ' The sign of the row total only chooses the bucket, while the amount
                        ' added is unit price times quantity, and a total of exactly 0 goes to the
                        ' return bucket. E.g. unit 1,200 and quantity 3 with a positive total add
                        ' 3,600 to nTotalplus and to nTotal.
                        If nTotalinit > 0 Then
                            nTotalplus = nTotalplus + Val(sAka1) * Val(sTxt)
                        Else
                            nTotalminu = nTotalminu + Val(sAka1) * Val(sTxt)          '// 반품
                        End If

                        nTotal = nTotal + Val(sAka1) * Val(sTxt)     '// 총합

                        '//---------------------------------------------------------------------------
                        sBanpum = CStr(DGTrade.Item(ii, 1))
                        If PrintNormNot_Opt = False Then
                            sBanpum = sBanpum & "/" & DGTrade.Item(ii, 2)
                        End If
                        ' The name/spec is passed to HLeft with width 19, and the amount is padded
                        ' to 13, giving 19 + 13 = 32 characters.
                        sBanpum = HLeft(sBanpum, 19, False)

                        If ChkAT970Prt_Sale1_Opt = "True" Then          '// 인쇄 옵션
                            Printer.PrintText(sBanpum & Format(Val(sAka1) * Val(sTxt), "#,##0.##").PadLeft(13) & vbCrLf, nChg)
                        End If
                        If ChkAT970Prt_Sale2_Opt = "True" Then          '// 인쇄 옵션
                            Printer.PrintText(sGname & "" & SOugyulcha.PadLeft(5) & sExsonam.PadLeft(5) & "  " & sTxt.PadLeft(5) & vbCrLf, nChg)
                        End If
                    Else
                        ' Same steps for the sale layout with DBver 002 or later, with every
                        ' column index one higher.
                        If PrintBarcodeNot_Opt = "True" Then
                            sBarcode = ""         '//바코드 출력 않함
                        Else
                            sBarcode = PcodeToBcode(DGTrade.Item(ii, 12).ToString)                                            '// 바코드 조회
                        End If
                        sGname = HLeft(sBarcode, 15, False)
                        SOugyulcha = CStr(DGTrade.Item(ii, 4))
                        sExsonam = CStr(DGTrade.Item(ii, 5))
                        sTxt = CStr(DGTrade.Item(ii, 6))
                        sAka1 = CDbl(Trim(DGTrade.Item(ii, 7).ToString.Replace(",", "")))
                        nPrice = CDbl(Trim(DGTrade.Item(ii, 8).ToString.Replace(",", "")))       '// 금액
                        nTotalinit = CDbl(Trim(DGTrade.Item(ii, 9).ToString.Replace(",", "")))
                        If nTotalinit > 0 Then
                            nTotalplus = nTotalplus + Val(sAka1) * Val(sTxt)
                        Else
                            nTotalminu = nTotalminu + Val(sAka1) * Val(sTxt)          '// 반품
                        End If

                        nTotal = nTotal + Val(sAka1) * Val(sTxt)     '// 총합

                        '//---------------------------------------------------------------------------
                        sBanpum = CStr(DGTrade.Item(ii, 2))
                        If PrintNormNot_Opt = False Then
                            sBanpum = sBanpum & "/" & DGTrade.Item(ii, 3)
                        End If
                        sBanpum = HLeft(sBanpum, 19, False)

                        If ChkAT970Prt_Sale1_Opt = "True" Then          '// 인쇄 옵션
                            Printer.PrintText(sBanpum & Format(Val(sAka1) * Val(sTxt), "#,##0.##").PadLeft(13) & vbCrLf, nChg)
                        End If
                        If ChkAT970Prt_Sale2_Opt = "True" Then          '// 인쇄 옵션
                            Printer.PrintText(sGname & "" & SOugyulcha.PadLeft(5) & sExsonam.PadLeft(5) & "  " & sTxt.PadLeft(5) & vbCrLf, nChg)
                        End If

                    End If
                    If PrintDivLine_Opt = "True" Then
                        Printer.PrintText("--------------------------------" & vbCrLf, nChg)
                    End If

                    nPrtCount += 1          '//프린트 해주여야 할 건 수

                    ' 라인 뛰어 주기
                    If m_bPrintSpaceLine Then
                        ' With m_bPrintSpaceLine on, a blank line follows every tenth printed
                        ' item, after items 10, 20 and so on.
                        If nPrtCount Mod 10 = 0 Then        '//10줄마다 한줄 띄어주기
                            Printer.PrintText(vbCrLf, nChg)
                        End If
                    End If
                End If
            Next ii

            ' With per-row dividers "False", one divider closes the list; with "True" the last row
            ' already ended with one.
            If PrintDivLine_Opt = "False" Then
                Printer.PrintText("--------------------------------" & vbCrLf, nChg)
            End If

            ' The subtotal shows the checked-row count and nTotal, the sum of unit price times
            ' quantity over both buckets.
            Printer.PrintText("소계(품목수량:" & nCount.ToString.PadLeft(2) & "건):" & Format(nTotal, "#,##0.###").PadLeft(12) & vbCrLf, nChg)   '// 소계
            Printer.PrintText("================================" & vbCrLf, nChg)

            ' Only the label depends on m_sTblnm being "sale"; the amounts are the two buckets
            ' summed in the loop.
            If ChkAT970Prt_BuyT1_Opt = "True" Then          '// 정상매입,매출
                If m_sTblnm = "sale" Then
                    Printer.PrintText("정상매출액: " & Format(nTotalplus, "#,##0.##").PadLeft(20) & vbCrLf, nChg)
                Else
                    Printer.PrintText("정상매입액: " & Format(nTotalplus, "#,##0.##").PadLeft(20) & vbCrLf, nChg)
                End If
            End If
            If ChkAT970Prt_BuyT2_Opt = "True" Then          '// 반품매입,매입
                If m_sTblnm = "sale" Then
                    Printer.PrintText("반품매출액: " & Format(nTotalminu, "#,##0.##").PadLeft(20) & vbCrLf, nChg)
                Else
                    Printer.PrintText("반품매입액: " & Format(nTotalminu, "#,##0.##").PadLeft(20) & vbCrLf, nChg)
                End If
            End If
            Printer.PrintText("--------------------------------" & vbCrLf, nChg)
            If ChkAT970Prt_Total_Opt = "True" Then          '// 합계
                ' This line passes &H8 alone, so it ignores nChg.
                Printer.PrintText("합계: " & Format(nTotal, "#,##0.##").PadLeft(10) & vbCrLf, &H8)   '// 합계
            End If
            Printer.PrintText(" " & vbCrLf, nChg)

            ' Only this layout has a seq number in each row, so only here is the part of the
            ' balance before this slip read from the sale table.
            If m_sTblnm = "sale" And g_DBver >= "002" Then
                ' Running min and max of the checked rows' seq. With no checked row, start is set
                ' to 99 and end stays 0.
                iSeqStart = Integer.MaxValue              '// 금일의 가장 작은 값을 설정
                iSeqEnd = 0                 '// 금일의 가장 큰 값을 설정
                For ii = 0 To m_RowCount - 2 Step 1
                    If DGTrade.Item(ii, 0) = "√" Then
                        If iSeqStart > Val(DGTrade.Item(ii, 1)) Then
                            iSeqStart = CInt(Val(DGTrade.Item(ii, 1)))
                        End If
                        If iSeqEnd < Val(DGTrade.Item(ii, 1)) Then
                            iSeqEnd = CInt(Val(DGTrade.Item(ii, 1)))
                        End If
                    End If
                Next
                If iSeqStart = Integer.MaxValue Then iSeqStart = 99
                ' Sums sale.total for this customer over every seq before the first checked seq;
                ' with no checked row that bound is 99.
                Try
                    '/마지막 순번 이전차액미수 구하기
                    sTxt = ""
                    sTxt += "SELECT sum(total) as total "
                    sTxt += " FROM sale "
                    sTxt += " WHERE ccode = '" & txtCcode.Text.Replace("'", "''") & "'"
                    sTxt += " AND seq < " & iSeqStart

                    GetSqlReader(sTxt, dbReader)
                    If Not dbReader Is Nothing Then
                        While dbReader.Read
                            ' SUM yields a single row, so the loop assigns once; this value enters
                            ' both balance lines below.
                            dTotalMinuend = Val(dbReader.Item("total").ToString)    '//마지막순번 이전의 차액미수
                        End While
                    Else
                        dTotalMinuend = 0
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                Finally
                    dbReader.Close()
                End Try
            End If

            '// 입금판매금, 차액,현재미수금
            Dim nRemo As Double                                         '//입금
            Dim nPrice2 As Double

            nPrice2 = 0
            nRemo = 0

            ' The option is read as a string with the default argument "True" and converted by
            ' CBool.
            If CBool(GetOptionValue("ChkSeqInputPrice", "True")) Then
                If m_sTblnm <> "sale" Or g_DBver < "002" Then
                    ' Outside the seq layout the payment comes from NowInputPrice2 for the
                    ' customer as a whole.
                    nOmisu = modMain.NowInputPrice2(txtCcode.Text, nRemo, nPrice2)              '//입금
                Else
                    ' nOmisu2, looked up at the first checked seq, is later subtracted from both
                    ' the previous and the current balance.
                    nOmisu2 = modMain.NowInputPriceSeq(txtCcode.Text, iSeqStart, nRemo, nPrice2)
                    ' The two tests reduce to iSeqStart < iSeqEnd. Several seqs use the range
                    ' lookup, while a single seq, or no checked row (start 99, end 0), uses
                    ' NowInputPriceSeqNow.
                    If iSeqStart <> iSeqEnd And iSeqStart < iSeqEnd Then
                        nOmisu = modMain.NowInputPriceSeqMulti(txtCcode.Text, iSeqStart, iSeqEnd, nRemo, nPrice2)
                    Else
                        nOmisu = modMain.NowInputPriceSeqNow(txtCcode.Text, iSeqStart, nRemo, nPrice2)
                    End If
                End If
            Else
                nOmisu = modMain.NowInputPrice2(txtCcode.Text, nRemo, nPrice2)              '//입금
            End If

            Printer.PrintText("--------------------------------" & vbCrLf, nChg)
            If ChkAT970Prt_Remo_Opt = "True" Then
                ' nOmisu, the amount returned by the payment lookup above, is what prints as the
                ' payment.
                Printer.PrintText("    입금액: " & Format(nOmisu, "#,##0.##").PadLeft(20) & vbCrLf, nChg)  '// 현재 입금액
            End If
            If ChkAT970Prt_Omisu_Opt = "True" Then
                If m_sTblnm <> "sale" Or g_DBver < "002" Then
                    Printer.PrintText("전  미수액: " & Format(nOmisu3, "#,##0.##").PadLeft(20) & vbCrLf, nChg)
                Else
                    ' In the seq layout the previous balance is the customer balance plus sales
                    ' before the first seq, minus nOmisu2.
                    Printer.PrintText("전  미수액: " & Format(nOmisu3 + dTotalMinuend - nOmisu2, "#,##0.##").PadLeft(20) & vbCrLf, nChg)
                End If
            End If
            If ChkAT970Prt_Nmisu_Opt = "True" Then
                If m_sTblnm <> "sale" Or g_DBver < "002" Then
                    ' Current balance = slip total + previous balance - payment; e.g. nTotal
                    ' 50,000, nOmisu3 120,000 and nOmisu 30,000 print 140,000. The seq layout also
                    ' adds dTotalMinuend - nOmisu2, the same correction as in the previous balance
                    ' line.
                    nOmisuPrice = nTotal + nOmisu3 - nOmisu                  '// 차액
                Else
                    nOmisuPrice = nTotal + nOmisu3 - nOmisu + dTotalMinuend - nOmisu2
                End If
                Printer.PrintText("현  미수액: " & Format(nOmisuPrice, "#,##0.###").PadLeft(20) & vbCrLf, nChg)
            End If

            '//계좌정보
            If ChkAT970Prt_Bank_Opt = "True" Then
                ' The account number comes from the option store, not from the customer table.
                sAka = GetOptionValue("AccountNum", "")
                Printer.PrintText("계좌  번호: " & sAka & vbCrLf, nChg)
            End If


            If ChkAT970Prt_Memo_Opt = "True" Then
                Printer.PrintText("================================" & vbCrLf, nChg)
                Printer.PrintText(PrintMemo_Opt & vbCrLf, nChg)
            End If

            '//서명옵션
            If ChkAT970Prt_Sign_Opt = "True" Then
                Printer.PrintText("================================" & vbCrLf, nChg)
                Printer.PrintText(vbCrLf, nChg)
                Printer.PrintText("서명 : " & vbCrLf, &H8)
                Printer.PrintText(vbCrLf, nChg)
                Printer.PrintText("================================" & vbCrLf, nChg)
            End If

            ' The loop runs from 0 to Val(OPT_PrtBlank) inclusive, so it feeds one more blank line
            ' than the option value: "3" gives 4 lines, and text that does not start with a number
            ' gives 0 and one line.
            For ii = 0 To CInt(Val(OPT_PrtBlank))
                Printer.PrintText(vbCrLf, &H0)
            Next ii

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' The reader is closed here as well, in case an exception left it open.
            If Not dbReader Is Nothing Then dbReader.Close()
            ' Finally also runs after the Exit Sub statements above, so these two calls follow
            ' every return from the Try.
            Printer.WaitUntilPrintEnd()                     '// 프린터 인쇄 종료 기다리기
            Printer.Close()                                 '// 프린터 종료
        End Try
    End Sub


End Class
