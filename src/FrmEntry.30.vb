' Builds a text preview of a trade slip in txtPreview from the rows ticked in the DGTrade grid,
' writing every line through AddLog. It first reads the own office's row from customer (part 9)
' and then the counterparty's row by txtCcode, printing the two blocks with their roles swapped by
' cbWhere. It then lists each checked line and totals the normal and return amounts. For sales, or
' when ChkMibulUse is on, it adds deposit, discount and previous and current balance figures from
' the NowInputPrice helpers. Grid column positions depend on the table and DB version, and the
' sequence range taken from the checked rows must be found before the balance helpers run.
Imports TORLAREX.modMain
Imports TORLAREX.modDBFunc
Imports TORLAREX.modGPRS
Imports TORLAREX.modWIFI
Imports TORLAREX.modEZConfig
Imports TORLAREX.modString
Imports TORLAREX.modSMS
Imports TORLAREX.MakeXMLSoapData

Imports PrinterDLL_Net.PrinterStatus
Imports PrinterDLL_Net.PrinterEnum
Imports PrinterDLL_Net.PrinterDLL
Imports bbpdaapi.PicturePad

Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

#Region " Windows 폼 디자이너에서 생성한 코드 "


#End Region

#Region " 내부용 함수 "

#End Region

    ''' <summary>
    ''' Both header reads must find a row, or the method shows a message and returns early. A
    ''' failure on the first read leaves txtPreview untouched, because it is cleared only after that
    ''' read; a failure on the second read leaves a partly built preview.
    ''' </summary>
    Private Sub Print_Preview1300_Big2()
        Dim wMoney As Double
        Dim rMoney As Double
        Dim paid_fprice As Double
        Dim paid_money1 As Double
        Dim sDrawMoney As Double
        Dim nSeq As Integer

        Dim Rmoney_Total_Sum As Double
        Dim end_mibul As Double

        Dim Rmoney_CurrBillSeq As Double
        Dim Rmoney_StartSeq As Double

        Dim LnTotalQty As Integer
        Dim nQty As Integer
        Dim pd As New Bluebird.BIP.Printer.Printer
        Dim nRow As Integer

        Dim dbReader As SqlServerCe.SqlCeDataReader = Nothing
        Dim sSql As String
        Dim sTemp As String

        Dim m_sCompNm As String = ""
        Dim m_sCeoNm As String
        Dim m_sAddr1 As String
        Dim m_sAddr2 As String
        Dim m_sTelNo As String

        Dim m_sUserNm As String

        Dim m_sBarCode As String
        Dim m_sQty As Double
        Dim m_sDanga As Double
        Dim m_sSPrice As Double

        Dim m_sCompSn As String

        Dim barchars(2) As Byte
        Dim sAccountNum As String
        Dim m_sRPadNm As String

        Dim sCurrBogusu As String
        Dim m_sBarcode1 As String
        Dim m_sPrintDanga As String
        Dim m_sPrintQutOpt As String

        Try
            sSql = ""
            sSql &= "SELECT compname, ceoname, addr1, addr2, telno1, compsn "
            sSql &= " FROM customer "
            sSql &= " WHERE part= 9"
            ' An office option of 0 means the logged-in office code g_nOcode is used; any other
            ' value is used as the office code itself.
            If modMain.SelectGongOfficeCode_Opt = 0 Then
                sSql &= " AND code = '" & g_nOcode & "' "
            Else
                sSql &= " AND code = '" & modMain.SelectGongOfficeCode_Opt.ToString & "' "
            End If

            Call modDBFunc.GetSqlReader(sSql, dbReader)
            If Not dbReader Is Nothing Then
                ' Only the first matching row is used; the six columns are assigned in SELECT
                ' order.
                dbReader.Read()

                m_sUserNm = g_sUsernm

                m_sCompNm = dbReader(0)
                m_sCeoNm = dbReader(1)
                m_sAddr1 = dbReader(2)
                m_sAddr2 = dbReader(3)
                m_sTelNo = dbReader(4)
                m_sCompSn = dbReader(5)

                dbReader.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            ' The preview is cleared only here, after the own-office header has loaded.
            txtPreview.Text = ""

            '-------------------------------------------------------------------
            AddLog("              " & m_sPrintTitle)
            AddLog(" ")
            AddLog("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm"))

            '==============================
            If cbWhere.SelectedIndex = 1 Then
                AddLog("=======================")
                AddLog("                  공급받는자")
                AddLog("=======================")
                AddLog("공급받는자: " & m_sCompNm)
            Else
                AddLog("=======================")
                AddLog("                   공  급  자")
                AddLog("=======================")
                AddLog("공  급  자: " & m_sCompNm)
            End If
            AddLog("사업자  NO: " & m_sCompSn)
            AddLog("대  표  자: " & m_sCeoNm)

            AddLog("담  당  자: " & m_sUserNm)
            AddLog("담당자  HP: " & g_sUserhp)
            AddLog("주      소: " & m_sAddr1 & m_sAddr2)
            AddLog("전화  번호: " & m_sTelNo)

            sSql = ""
            sSql &= "SELECT compname, ceoname, addr1, addr2,  telno1, curn_baln_buy, curn_baln_sale "
            sSql &= " FROM customer "
            ' Single quotes in the customer code are doubled so the value stays inside the SQL
            ' string literal.
            sSql &= " WHERE code= '" & txtCcode.Text.Replace("'", "''") & "'"
            sSql &= " AND part <> 9 "


            Dim strAddr1 As String
            Dim strAddr2 As String

            Dim sCompNm As String
            Dim sCeoNm As String
            Dim sTelNo As String

            Call modDBFunc.GetSqlReader(sSql, dbReader)
            If Not dbReader Is Nothing Then
                dbReader.Read()

                sCompNm = dbReader(0)
                sCeoNm = dbReader(1)
                strAddr1 = dbReader(2)
                strAddr2 = dbReader(3)
                sTelNo = dbReader(4)
                ' paid_fprice is the earlier balance, signed by direction. Example: curn_baln_buy
                ' 50,000 and curn_baln_sale 20,000 give 30,000 with index 1, and -30,000
                ' otherwise.
                If cbWhere.SelectedIndex = 1 Then
                    paid_fprice = dbReader(5) - dbReader(6)
                Else
                    paid_fprice = dbReader(6) - dbReader(5)
                End If
                dbReader.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            If cbWhere.SelectedIndex = 1 Then
                AddLog("=======================")
                AddLog("                   공  급  자")
                AddLog("=======================")
                AddLog("공  급  자: " & sCompNm)
            Else
                AddLog("=======================")
                AddLog("                  공급받는자")
                AddLog("=======================")
                AddLog("공급받는자: " & sCompNm)
            End If
            AddLog("대  표  자: " & sCeoNm)

            AddLog("주      소: " & strAddr1 & strAddr2)
            AddLog("전화  번호: " & sTelNo)

            AddLog(" ")
            AddLog("=======================")
            If m_sTblnm = "sale" Then
                AddLog("                    판      매")
            Else
                AddLog("                    구      매")
            End If
            AddLog("=======================")
            AddLog("  상품명/규격           수량      단가")
            AddLog("  바코드                               금액")
            AddLog("-----------------------------------------")

            wMoney = 0
            rMoney = 0
            paid_money1 = 0
            sDrawMoney = 0
            nSeq = 0
            nQty = 0

            m_sPrintDanga = PrintDangaNot_Opt '단가미출력체크
            m_sPrintQutOpt = PrintQutNot_Opt

            LnTotalQty = 0

            ' A first pass counts the checked lines for the subtotal line. Both loops stop at
            ' m_RowCount - 2, so the last grid row is never read.
            For nRow = 0 To m_RowCount - 2
                If DGTrade.Item(nRow, 0) = "√" Then
                    LnTotalQty += 1
                End If
            Next

            For nRow = 0 To m_RowCount - 2
                If DGTrade.Item(nRow, 0) = "√" Then

                    ' This branch covers purchases and sales in the layout before "002": name in
                    ' column 1, spec 2, quantity 5, unit price 6, supply price 7, amount 8,
                    ' product code 11, flag 14. The Else branch reads everything one column to the
                    ' right, because column 1 there holds the sequence number that is later
                    ' scanned for nStartPo and nEndPo.
                    If (m_sTblnm <> "sale") Or (g_DBver < "002") Then

                        If PrintBarcodeNot_Opt = "True" Then    'Barcode 미출력
                            m_sBarcode1 = ""
                        Else
                            m_sBarcode1 = PcodeToBcode(DGTrade.Item(nRow, 11).ToString)
                        End If

                        m_sBarCode = RPadi(m_sBarcode1, 14)
                        ' A quantity of "0" is printed and counted as 1. Commas are stripped
                        ' before conversion, so "1,200" becomes 1200.
                        m_sQty = IIf(Trim(DGTrade.Item(nRow, 5).ToString.Replace(",", "")) = "0", "1", DGTrade.Item(nRow, 5).ToString.Replace(",", ""))
                        m_sDanga = Trim(DGTrade.Item(nRow, 6).ToString.Replace(",", ""))
                        m_sSPrice = Trim(DGTrade.Item(nRow, 7).ToString.Replace(",", ""))
                        wMoney = Trim(DGTrade.Item(nRow, 8).ToString.Replace(",", ""))
                        ' Positive amounts go to the normal total and zero or negative amounts to
                        ' the return total, while rMoney keeps the net. Example: lines of 10,000
                        ' and -3,000 give 10,000, -3,000 and 7,000.
                        If wMoney > 0 Then
                            paid_money1 += wMoney
                        Else
                            sDrawMoney += wMoney
                        End If
                        rMoney += wMoney
                        nQty = nQty + m_sQty

                        sCurrBogusu = DGTrade.Item(nRow, 14)
                        ' When the flag column is empty or "0" and ChkStarOpt is "True" (the
                        ' default), the name is prefixed with "*"; any other flag value prints the
                        ' name plain.
                        If sCurrBogusu = "" Or sCurrBogusu = "0" Then
                            If GetOptionValue("ChkStarOpt", "True") = "True" Then
                                sTemp = "*" & DGTrade.Item(nRow, 1)
                            Else
                                sTemp = DGTrade.Item(nRow, 1)
                            End If
                        Else
                            sTemp = DGTrade.Item(nRow, 1)
                        End If

                        ' The spec, padded to 10, is appended after a slash unless
                        ' PrintNormNot_Opt converts to True.
                        If Not CBool(PrintNormNot_Opt) Then
                            m_sRPadNm = RPad(DGTrade.Item(nRow, 2), 10)
                            sTemp &= "/" & m_sRPadNm
                        Else
                            m_sRPadNm = ""
                        End If

                        ' The combined name and spec text is passed to HLeft with width 10 before
                        ' the quantity and unit price are appended.
                        sTemp = HLeft(sTemp, 10, False)
                        AddLog(sTemp & " " & Format(m_sQty, "").PadLeft(2) & "  " & Format(m_sDanga, "#,##0.###").PadLeft(7) & vbCrLf)
                        ' The amount is padded to 12 and then cut to its first 12 characters, so a
                        ' wider figure loses its rightmost characters. Example: "1,234,567,890.5"
                        ' prints as "1,234,567,89".
                        AddLog(m_sBarCode & "  " & Format(wMoney, "#,##0.###").PadLeft(12).Substring(0, 12) & vbCrLf)
                    Else

                        ' Same steps as above, with every column index shifted by one for the sale
                        ' layout of "002" and later.
                        If PrintBarcodeNot_Opt = "True" Then    'Barcode 미출력
                            m_sBarcode1 = ""
                        Else
                            m_sBarcode1 = PcodeToBcode(DGTrade.Item(nRow, 12).ToString)
                        End If

                        m_sBarCode = RPadi(m_sBarcode1, 14)
                        m_sQty = IIf(Trim(DGTrade.Item(nRow, 6).ToString.Replace(",", "")) = "0", "1", DGTrade.Item(nRow, 6).ToString.Replace(",", ""))
                        m_sDanga = Trim(DGTrade.Item(nRow, 7).ToString.Replace(",", ""))
                        m_sSPrice = Trim(DGTrade.Item(nRow, 8).ToString.Replace(",", ""))
                        wMoney = Trim(DGTrade.Item(nRow, 9).ToString.Replace(",", ""))
                        If wMoney > 0 Then
                            paid_money1 += wMoney
                        Else
                            sDrawMoney += wMoney
                        End If
                        rMoney += wMoney
                        nQty = nQty + m_sQty

                        sCurrBogusu = DGTrade.Item(nRow, 15)
                        If sCurrBogusu = "" Or sCurrBogusu = "0" Then
                            If GetOptionValue("ChkStarOpt", "True") = "True" Then
                                sTemp = "*" & DGTrade.Item(nRow, 2)
                            Else
                                sTemp = DGTrade.Item(nRow, 2)
                            End If
                        Else
                            sTemp = DGTrade.Item(nRow, 2)
                        End If

                        If Not CBool(PrintNormNot_Opt) Then
                            m_sRPadNm = RPad(DGTrade.Item(nRow, 3), 10)
                            sTemp &= "/" & m_sRPadNm
                        Else
                            m_sRPadNm = ""
                        End If

                        sTemp = HLeft(sTemp, 10, False)
                        AddLog(sTemp & " " & Format(m_sQty, "").PadLeft(2) & "  " & Format(m_sDanga, "#,##0.###").PadLeft(7) & vbCrLf)
                        AddLog(m_sBarCode & "  " & Format(wMoney, "#,##0.###").PadLeft(12).Substring(0, 12) & vbCrLf)
                    End If
                End If
            Next

            AddLog("--------------------------------" & vbCrLf)
            ' The item count here is the number of checked lines, while the next line prints the
            ' summed quantities.
            AddLog("소계(품목수량:" & LnTotalQty.ToString.PadLeft(2) & "건):" & Format(rMoney, "#,##0.###").PadLeft(12) & vbCrLf)
            AddLog("총수량합계:" & nQty.ToString.PadLeft(21))
            AddLog("================================" & vbCrLf)

            ' The table decides whether the normal and return totals are labelled as sales or as
            ' purchases.
            If m_sTblnm = "sale" Then
                AddLog("정상매출액: " & Format(paid_money1, "#,##0.###").PadLeft(20) & vbCrLf)
                AddLog("반품매출액: " & Format(sDrawMoney, "#,##0.###").PadLeft(20) & vbCrLf)
            Else
                AddLog("정상매입액: " & Format(paid_money1, "#,##0.###").PadLeft(20) & vbCrLf)
                AddLog("반품매입액: " & Format(sDrawMoney, "#,##0.###").PadLeft(20) & vbCrLf)
            End If

            AddLog("--------------------------------" & vbCrLf)

            AddLog("합계: " & Format(rMoney, "#,##0.###").PadLeft(10) & vbCrLf)

            AddLog(" " & vbCrLf)


            Dim nStartPo As Integer
            Dim nEndPo As Integer
            '현재 거래처에서 거래시작 품목번호로부터 1품목에 대해서 현재 미수금액 계산
            '현재 거래처의 (거래시작 - 1)번째 레코드의 total 합산 금액
            If m_sTblnm = "sale" And g_DBver >= "002" Then

                ' With no checked rows, start is set to 99 and end stays 0.
                nStartPo = Integer.MaxValue
                nEndPo = 0

                ' The sequence numbers in column 1 of the checked rows give the lowest (nStartPo)
                ' and highest (nEndPo) sequence on this slip.
                For nRow = 0 To m_RowCount - 2
                    If DGTrade.Item(nRow, 0) = "√" Then
                        If nStartPo > Val(DGTrade.Item(nRow, 1)) Then
                            nStartPo = Val(DGTrade.Item(nRow, 1))
                        End If
                        If nEndPo < Val(DGTrade.Item(nRow, 1)) Then
                            nEndPo = Val(DGTrade.Item(nRow, 1))
                        End If
                    End If
                Next
                If nStartPo = Integer.MaxValue Then nStartPo = 99

                Try
                    sSql = ""

                    sSql &= "SELECT sum(total) as total "
                    sSql &= " FROM sale "
                    sSql &= " WHERE ccode = '" & txtCcode.Text.Replace("'", "''") & "'"
                    ' This sums total over every earlier sale row of this customer, before the
                    ' slip's first sequence. The loop keeps the last value read, and the aggregate
                    ' yields one row. A NULL sum becomes an empty string, which Val turns into 0.
                    sSql &= " AND seq < " & nStartPo

                    Call modDBFunc.GetSqlReader(sSql, dbReader)
                    If Not dbReader Is Nothing Then
                        While dbReader.Read()
                            Rmoney_Total_Sum = Val(dbReader.Item("total").ToString)
                        End While
                    Else
                        Rmoney_Total_Sum = 0
                    End If

                Catch oExcept As Exception
                    MessageBox.Show(oExcept.Message)
                Finally
                    ' Errors in this sum are shown in a message, and printing then continues; the
                    ' reader is closed either way.
                    If Not dbReader Is Nothing Then
                        dbReader.Close()
                    End If
                End Try

            End If

            '현재 수금액 계산
            Dim call_centerwan As Double
            Dim iptMul As Double

            call_centerwan = 0
            iptMul = 0
            ' When the option is on and the sale layout of "002" is in use, the figures come from
            ' the sequence-based helpers; every other case uses NowInputPrice2. call_centerwan and
            ' iptMul are printed afterwards as the deposit and the discount.
            If GetOptionValue("ChkSeqInputPrice", "True") Then
                '판매/구매 내역 전부 전 미수금액에서 현미수금액의 계산식이 달리 적용된다.
                If (m_sTblnm <> "sale") Or (g_DBver < "002") Then
                    Rmoney_CurrBillSeq = NowInputPrice2(txtCcode.Text, call_centerwan, iptMul)
                Else
                    'call_centerwan : 현transaction의 입금액
                    Rmoney_StartSeq = NowInputPriceSeq(txtCcode.Text, nStartPo, call_centerwan, iptMul)

                    ' The test holds only when nStartPo < nEndPo, that is, when the checked lines
                    ' span more than one sequence. With no checked rows, start is 99 and end is 0,
                    ' so the single-sequence helper is called with 99.
                    If nStartPo <> nEndPo And nStartPo < nEndPo Then
                        '판매건의 해당 거래처에 대한  품목수가 multi인 경우
                        Rmoney_CurrBillSeq = NowInputPriceSeqMulti(txtCcode.Text, nStartPo, nEndPo, call_centerwan, iptMul)
                    Else
                        '판매건의 해당 거래처에 대한  품목수가 단일건인 경우
                        Rmoney_CurrBillSeq = NowInputPriceSeqNow(txtCcode.Text, nStartPo, call_centerwan, iptMul)
                    End If
                End If
            Else
                Rmoney_CurrBillSeq = NowInputPrice2(txtCcode.Text, call_centerwan, iptMul)
            End If

            ' The deposit and balance block prints for sales, or for purchases when ChkMibulUse is
            ' "True".
            If (m_sTblnm = "sale") Or (GetOptionValue("ChkMibulUse", "False") = "True") Then
                AddLog("    입금액: " & Format(call_centerwan, "#,##0.###"))
                AddLog("    할인액: " & Format(iptMul, "#,##0.###"))
                AddLog("  총입금액: " & Format(Rmoney_CurrBillSeq, "#,##0.###"))

                If (m_sTblnm <> "sale") Or (g_DBver < "002") Then
                    If cbWhere.SelectedIndex = 1 Then
                        AddLog("전  미불액: " & Format(paid_fprice, "#,##0.###"))
                    Else
                        AddLog("전  미수액: " & Format(paid_fprice, "#,##0.###"))
                    End If
                    ' Current balance = net slip amount + previous balance - total deposit.
                    ' Example: 7,000 + 30,000 - 5,000 = 32,000.
                    end_mibul = rMoney + paid_fprice - Rmoney_CurrBillSeq
                Else
                    ' The previous balance is moved to the slip's first sequence. It adds the
                    ' earlier sale totals and subtracts the deposits the helper returned up to
                    ' nStartPo. Example: 30,000 + 12,000 - 4,000 prints 38,000.
                    AddLog("전  미수액: " & Format(paid_fprice + Rmoney_Total_Sum - Rmoney_StartSeq, "#,##0.###"))
                    ' The same adjustment as the printed previous balance is carried into the
                    ' current balance, so the two lines stay consistent.
                    end_mibul = rMoney + paid_fprice - Rmoney_CurrBillSeq + Rmoney_Total_Sum - Rmoney_StartSeq
                End If

                ' The label follows the same cbWhere roles as the header blocks above.
                If cbWhere.SelectedIndex = 1 Then
                    AddLog("현  미불액: " & Format(end_mibul, "#,##0.###"))
                Else
                    AddLog("현  미수액: " & Format(end_mibul, "#,##0.###"))
                End If


                ' The account number comes from the option store and defaults to empty.
                sAccountNum = GetOptionValue("AccountNum", "")
                AddLog("계좌  번호: " & sAccountNum)
            End If

            ' A memo block is added only when the memo option is non-empty.
            If PrintMemo_Opt <> "" Then
                AddLog("=======================")
                AddLog(PrintMemo_Opt)
            End If

            AddLog("=======================")
            AddLog(" ")
            AddLog("서명 : ")
            AddLog(" ")
            AddLog("=======================")

        Catch oExcept As Exception
            ' On any error the open reader is closed before the message is shown, and the preview
            ' keeps whatever lines were already added.
            If Not dbReader Is Nothing Then
                dbReader.Close()
            End If
            MessageBox.Show(oExcept.Message)
        End Try

    End Sub     ' '1300인조(UP)

End Class
