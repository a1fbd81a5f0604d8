' Prints a receipt for the ticked rows of the DGTrade grid on a serial printer. It reads the
' supplier and customer rows from the customer table and opens the port using the saved port, baud
' and protocol options. It then spools header, item, total and balance sections, each switched on
' by a "True" option string, and sends the spool. The grid's column layout and the balance maths
' both depend on whether m_sTblnm is "sale" with g_DBver at least "002". In that case the ticked
' rows' sequence numbers also choose which seq-based balance functions are called.
Imports System.Data.SqlServerCe
Imports System.Runtime.InteropServices

Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The work runs in a fixed order: read both parties, open the port, spool every line, send,
    ''' close. Any exception from a query, a conversion or a grid read skips the rest and lands in
    ''' the outer Catch.
    ''' </summary>
    Private Sub Woosim_PrintBig()
        Dim dNowMisu, dNowMisu2, dMisuOld, dNowIpgum, dNowOldMisu, dTotOldMisu As Double
        Dim nSBarComPort As Integer
        Dim bTemp As Boolean
        Dim sPortNm, sPrice, sHangmok, sSpec, sBarcodePrint As String
        Dim bySpcData As Byte()
        Dim nSpoolLen, nbauld, nRow, nCnt, nTotSeq As Integer
        Dim rdr As SqlCeDataReader = Nothing
        Dim newbcno As String
        Dim sSELECT, sSangho1, sCeoname1, sAddr11, sAddr21, sSangho2, sCeoname2, sAddr12, sAddr22, sBankno As String
        Dim sTel1, sTel2 As String
        Dim sUsernm As String
        Dim nAmt, nTotprice, nQty, dTotIp, nUnitPrice As Double
        Dim iminValue As Integer
        Dim imaxValue As Integer

        Dim bClose As Boolean
        Dim sInitPrinter, sCloseResult As String

        ' Three-byte buffer for the single control command sent right after the port is opened.
        bySpcData = New Byte(2) {}

        Try

            ' Closes any printer left open so that InitPrinter below starts from a closed port.
            bClose = ClosePrinter()
            sInitPrinter = ""
            sPortNm = ""

            ' 공급자 정보
            sSELECT = ""
            sSELECT += "SELECT compname, ceoname, addr1, addr2, telno1 "
            sSELECT += " FROM customer "
            sSELECT += " WHERE part= 9"

            ' An option value of 0 means the logged-in office code g_nOcode picks the supplier row
            ' (part 9). Any other value is used directly as the code.
            If SelectGongOfficeCode_Opt = 0 Then
                sSELECT += " AND code = '" & CStr(g_nOcode).Replace("'", "''") & "' "
            Else
                sSELECT += " AND code = '" & SelectGongOfficeCode_Opt.ToString & "' "
            End If

            GetSqlReader(sSELECT, rdr)
            If Not rdr Is Nothing Then
                ' Read's result is not checked. If no row matches, rdr(0) throws, and the outer
                ' Catch shows the error and nothing is printed.
                rdr.Read()
                sUsernm = g_sUsernm
                sSangho1 = rdr(0)
                sCeoname1 = rdr(1)
                sAddr11 = rdr(2)
                sAddr21 = rdr(3)
                sTel1 = rdr(4)
                rdr.Close()
            Else
                MessageBox.Show("통신 상태가 좋지 못합니다.")
                Exit Sub
            End If


            ' 공급받는자 정보
            sSELECT = ""
            sSELECT += " SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            sSELECT += " FROM customer "
            sSELECT += " WHERE code= '" & txtCcode.Text.Replace("'", "''") & "'"
            sSELECT += " AND part <> 9 "

            GetSqlReader(sSELECT, rdr)
            If Not rdr Is Nothing Then
                ' As above, a customer code with no row throws here and the method ends with the error shown.
                rdr.Read()
                sSangho2 = rdr(0)
                sCeoname2 = rdr(1)
                sAddr12 = rdr(2)
                sAddr22 = rdr(3)
                sTel2 = rdr(4)

                ' The opening balance is curn_baln_sale minus curn_baln_buy. For example, 50,000
                ' minus 20,000 gives 30,000. Every balance line printed below starts from this
                ' value.
                dMisuOld = rdr(6) - rdr(5)

                rdr.Close()
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If

            ' Index 0 to 9 maps to COM1 to COM10 and 10 maps to BSP2. Any other value leaves
            ' sPortNm as the empty string set above.
            Select Case GetOptionValue("SetPort", "1").ToString
                Case "0"
                    sPortNm = "COM1:"
                Case "1"
                    sPortNm = "COM2:"
                Case "2"
                    sPortNm = "COM3:"
                Case "3"
                    sPortNm = "COM4:"
                Case "4"
                    sPortNm = "COM5:"
                Case "5"
                    sPortNm = "COM6:"
                Case "6"
                    sPortNm = "COM7:"
                Case "7"
                    sPortNm = "COM8:"
                Case "8"
                    sPortNm = "COM9:"
                Case "9"
                    sPortNm = "COM10:"
                Case "10"
                    sPortNm = "BSP2:"
            End Select

            ' A value outside 0 to 4 leaves nbauld at its default of 0.
            Select Case GetOptionValue("BaudRate", "0").ToString
                Case "0"
                    nbauld = 9600
                Case "1"
                    nbauld = 19200
                Case "2"
                    nbauld = 38400
                Case "3"
                    nbauld = 57600
                Case "4"
                    nbauld = 115200
            End Select

            ' A value other than "0" or "1" leaves bTemp at its default of False.
            Select Case GetOptionValue("SetProtcol", "0").ToString
                Case "0"
                    bTemp = True
                Case "1"
                    bTemp = False
            End Select


            ' The port is opened with the chosen settings before the spacing command and before
            ' any text is spooled.
            nSBarComPort = InitPrinter(sPortNm, nbauld, bTemp)
            bySpcData(0) = &H1B ' Parameters set.
            bySpcData(1) = &H20
            bySpcData(2) = 0 ' Right side character spacing 0.
            ControlCommand(bySpcData, 3) ' Performs the 'bySpcData'.
            ' Each SaveSpool call overwrites nSpoolLen. The byte count shown after printing is
            ' therefore the value returned by the last call.
            nSpoolLen = SaveSpool(Chr(10), 0, False)

            If ChkAT970Prt_Title_Opt = "True" Then
                nSpoolLen = SaveSpool(m_sPrintTitle.ToString & Chr(10), 3, True)
            End If

            If ChkAT970Prt_Time_Opt = "True" Then
                nSpoolLen = SaveSpool("발행시간: " & Format(Now, "yyyy-MM-dd HH:mm") & Chr(10), 0, False)
            End If

            If ChkAT970Prt_Give_Opt = "True" Then
                nSpoolLen = SaveSpool("================================" & Chr(10), 0, True)
                ' When cbWhere index 1 is selected, the two labels swap. The office row is printed
                ' as 공급받는자 and, in the next block, the customer row as 공급자.
                If cbWhere.SelectedIndex = 1 Then
                    nSpoolLen = SaveSpool("공급받는자:" & sSangho1 & Chr(10), 0, False)
                Else
                    nSpoolLen = SaveSpool("공급자:" & sSangho1 & Chr(10), 0, False)
                End If
                nSpoolLen = SaveSpool("대표자:" & sCeoname1 & Chr(10), 0, False)
                nSpoolLen = SaveSpool("주소:" & sAddr11 & sAddr21 & Chr(10), 0, False)
                nSpoolLen = SaveSpool("TEL:" & sTel1 & Chr(10), 0, False)
                nSpoolLen = SaveSpool("담당자:" & sUsernm & Chr(10), 0, False)
                nSpoolLen = SaveSpool("담당자HP:" & g_sUserhp & Chr(10), 0, False)
            End If

            If ChkAT970Prt_Recive_Opt = "True" Then
                nSpoolLen = SaveSpool("--------------------------------" & Chr(10), 0, True)
                If cbWhere.SelectedIndex = 1 Then
                    nSpoolLen = SaveSpool("공급자:" & sSangho2 & Chr(10), 0, False)
                Else
                    nSpoolLen = SaveSpool("공급받는자:" & sSangho2 & Chr(10), 0, False)
                End If
                nSpoolLen = SaveSpool("대표자:" & sCeoname2 & Chr(10), 0, False)
                nSpoolLen = SaveSpool("주소:" & sAddr12 & sAddr22 & Chr(10), 0, False)
                nSpoolLen = SaveSpool("TEL:" & sTel2 & Chr(10), 0, False)
            End If


            nSpoolLen = SaveSpool("================================" & Chr(10), 0, True)
            ' Each of these optional header lines has a matching line per item below, so the
            ' header and the body stay aligned.
            If ChkAT970Prt_Sale1_Opt = "True" Then
                nSpoolLen = SaveSpool(" 상품명                    단가 " & Chr(10), 0, True)
            End If
            If ChkAT970Prt_Sale2_Opt = "True" Then
                nSpoolLen = SaveSpool(" 규격                      수량 " & Chr(10), 0, True)
            End If
            If ChkAT970Prt_Sale3_Opt = "True" Then
                nSpoolLen = SaveSpool(" 바코드                    금액 " & Chr(10), 0, True)
            End If
            nSpoolLen = SaveSpool("--------------------------------" & Chr(10), 0, False)



            nAmt = 0
            dTotIp = 0
            nCnt = 0  '초기화
            nTotSeq = 0

            ' Rows run from 0 to m_RowCount - 2, so the last grid row is never read. For example,
            ' m_RowCount 5 scans rows 0 to 3. The ticked count is needed up front for the seq
            ' range and is printed later as 품목수량.
            For nRow = 0 To m_RowCount - 2 Step 1
                If DGTrade.Item(nRow, 0) = "√" Then
                    nTotSeq += 1
                End If
            Next

            For nRow = 0 To m_RowCount - 2 Step 1

                If DGTrade.Item(nRow, 0) = "√" Then
                    ' Outside the "sale" table at DB version "002" or above, the item name is in
                    ' column 1 and the amount in column 8. In the other branch every column is
                    ' shifted right by one, and column 1 there holds the seq number read later.
                    ' g_DBver is compared as a string.
                    If Not m_sTblnm = "sale" Or g_DBver < "002" Then
                        If PrintBarcodeNot_Opt = "True" Then       ' 바코드 출력
                            newbcno = ""
                        Else
                            newbcno = PcodeToBcode(DGTrade.Item(nRow, 11).ToString)
                        End If


                        ' Commas are stripped before conversion, so "1,200" becomes 1200. A blank
                        ' quantity counts as 1.
                        nQty = CDbl(IIf(Trim(DGTrade.Item(nRow, 5).ToString.Replace(",", "")) = "", "1", DGTrade.Item(nRow, 5).ToString.Replace(",", "")))
                        sPrice = Trim(DGTrade.Item(nRow, 6).ToString.Replace(",", ""))
                        nUnitPrice = Trim(DGTrade.Item(nRow, 7).ToString.Replace(",", ""))
                        nAmt = Trim(DGTrade.Item(nRow, 8).ToString.Replace(",", ""))

                        ' The running sum of line amounts becomes the 합계 total and part of the
                        ' final balance.
                        dTotIp = dTotIp + nAmt
                        ' The 19 passed here and the PadLeft(13) used on each item line add up to
                        ' 32, the width of the separator lines.
                        sHangmok = HLeft(DGTrade.Item(nRow, 1).ToString, 19, False) '제품명
                        If PrintNormNot_Opt = False Then
                            sSpec = HLeft(DGTrade.Item(nRow, 2).ToString, 19, False) '규격
                        Else
                            sSpec = ""
                        End If

                        sBarcodePrint = HLeft(newbcno.ToString, 19, False) '바코드


                        If ChkAT970Prt_Sale1_Opt = "True" Then
                            ' Format "#,##0.###" adds thousands separators and keeps up to three
                            ' decimals. For example, 12345.5 prints as "12,345.5", right-aligned
                            ' in 13 characters.
                            nSpoolLen = SaveSpool(sHangmok & Format(Val(sPrice), "#,##0.###").PadLeft(13) & vbLf, 0, False)
                        End If

                        If ChkAT970Prt_Sale2_Opt = "True" Then
                            nSpoolLen = SaveSpool(sSpec & Format((Val(nQty)), "#,##0.###").PadLeft(13) & vbLf, 0, False)
                        End If

                        If ChkAT970Prt_Sale3_Opt = "True" Then
                            nSpoolLen = SaveSpool(sBarcodePrint & Format(nAmt, "#,##0.###").PadLeft(13) & vbLf, 0, False)
                        End If

                    Else
                        If PrintBarcodeNot_Opt = "True" Then       ' 바코드 출력
                            newbcno = ""
                        Else
                            newbcno = PcodeToBcode(DGTrade.Item(nRow, 12).ToString)
                        End If


                        ' Same layout as the branch above, with each column index one higher.
                        nQty = CDbl(IIf(Trim(DGTrade.Item(nRow, 6).ToString.Replace(",", "")) = "", "1", DGTrade.Item(nRow, 6).ToString.Replace(",", "")))
                        sPrice = Trim(DGTrade.Item(nRow, 7).ToString.Replace(",", ""))
                        nUnitPrice = Trim(DGTrade.Item(nRow, 8).ToString.Replace(",", ""))
                        nAmt = Trim(DGTrade.Item(nRow, 9).ToString.Replace(",", ""))

                        dTotIp = dTotIp + nAmt
                        sHangmok = HLeft(DGTrade.Item(nRow, 2).ToString, 19, False) '제품명
                        If PrintNormNot_Opt = False Then
                            sSpec = HLeft(DGTrade.Item(nRow, 3).ToString, 19, False) '규격
                        Else
                            sSpec = ""
                        End If

                        sBarcodePrint = HLeft(newbcno.ToString, 19, False) '바코드

                        If ChkAT970Prt_Sale1_Opt = "True" Then
                            nSpoolLen = SaveSpool(sHangmok & Format(Val(sPrice), "#,##0.###").PadLeft(13) & vbLf, 0, False)
                        End If

                        If ChkAT970Prt_Sale2_Opt = "True" Then
                            nSpoolLen = SaveSpool(sSpec & Format((Val(nQty)), "#,##0.###").PadLeft(13) & vbLf, 0, False)
                        End If

                        If ChkAT970Prt_Sale3_Opt = "True" Then
                            nSpoolLen = SaveSpool(sBarcodePrint & Format(nAmt, "#,##0.###").PadLeft(13) & vbLf, 0, False)
                        End If
                    End If

                    ' Counts the rows actually printed. With m_bPrintSpaceLine set, a blank line
                    ' follows every 10th row, that is after rows 10, 20 and so on.
                    nCnt = nCnt + 1

                    If PrintDivLine_Opt = "True" Then
                        nSpoolLen = SaveSpool("--------------------------------" & Chr(10), 0, True)
                    End If
                    If m_bPrintSpaceLine AndAlso (nCnt Mod 10) = 0 Then nSpoolLen = SaveSpool(Chr(10), 0, True)

                End If
            Next

            nSpoolLen = SaveSpool("================================" & Chr(10), 0, True)
            ' Prints the ticked-row count from the first pass, not nCnt.
            nSpoolLen = SaveSpool("품목수량 : " & CStr(nTotSeq) & " 건" & Chr(10), 0, False)
            If ChkAT970Prt_Total_Opt = "True" Then
                ' The total is followed by two line feeds.
                nSpoolLen = SaveSpool("합계:" & Format(dTotIp, "#,##0.###").PadLeft(11) & vbLf & vbLf, 2, True)
            End If

            ' 전미수액
            If m_sTblnm = "sale" And g_DBver >= "002" Then
                ' The start values bound the result. With no ticked row the minimum stays at 99,
                ' and Val of non-numeric text gives 0. For example, ticked seqs 3, 5 and 7
                ' give min 3 and max 7.
                iminValue = CInt(IIf(nTotSeq > 0, Integer.MaxValue, 99))
                imaxValue = 0

                For nRow = 0 To m_RowCount - 2 Step 1
                    If DGTrade.Item(nRow, 0) = "√" Then

                        ' Val reads the seq text in column 1, so a non-numeric cell counts as 0
                        ' and becomes the minimum.
                        If CDbl(iminValue) > Val(DGTrade.Item(nRow, 1)) Then
                            iminValue = Val(DGTrade.Item(nRow, 1))
                        End If
                    End If
                Next

                ' A second pass over the same ticked rows finds the largest seq. It starts from 0.
                For nRow = 0 To m_RowCount - 2 Step 1
                    If DGTrade.Item(nRow, 0) = "√" Then
                        If imaxValue < Val(DGTrade.Item(nRow, 1)) Then
                            imaxValue = Val(DGTrade.Item(nRow, 1))
                        End If
                    End If
                Next

                ' This inner Try catches query errors on its own. The message is shown and
                ' printing carries on with nTotprice still at its default of 0. The Finally closes
                ' the reader, and the outer Finally skips it because it is already closed.
                Try
                    sSELECT = ""
                    sSELECT += "SELECT sum(total) as total "
                    sSELECT += " FROM sale "
                    sSELECT += " WHERE ccode = '" & txtCcode.Text.Replace("'", "''") & "'"
                    ' Sums total over this customer's sale rows whose seq is below the smallest
                    ' ticked seq. For example, with min 3 only seqs 1 and 2 count. A SUM with no
                    ' rows gives NULL, which ToString turns into "", and Val turns into 0.
                    sSELECT += " AND seq < " & iminValue
                    GetSqlReader(sSELECT, rdr)
                    If Not rdr Is Nothing Then
                        While (rdr.Read())
                            nTotprice = Val(rdr.Item("total").ToString())
                        End While
                    Else
                        nTotprice = 0
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                Finally
                    If Not rdr Is Nothing Then rdr.Close()
                End Try
            End If

            ' 입금액
            dNowIpgum = 0
            dTotOldMisu = 0

            ' The option text is compared with the Boolean True, so the default "True" takes this
            ' branch.
            If GetOptionValue("ChkSeqInputPrice", "True") = True Then
                If Not m_sTblnm = "sale" Or g_DBver < "002" Then
                    ' The returned value is what prints on the 입금액 line.
                    dNowMisu = NowInputPrice2(txtCcode.Text, dNowIpgum, dTotOldMisu)
                Else
                    ' Balance up to the first ticked seq. It is subtracted from the prior-sales
                    ' sum in both balance lines below.
                    dNowOldMisu = NowInputPriceSeq(txtCcode.Text, iminValue, dNowIpgum, dTotOldMisu)

                    ' The Multi variant is used only when the ticked rows span more than one seq,
                    ' for example min 3 and max 7. Equal values, for example 3 and 3, use the
                    ' single-seq variant.
                    If Not iminValue = imaxValue And iminValue < imaxValue Then
                        dNowMisu = NowInputPriceSeqMulti(txtCcode.Text, iminValue, imaxValue, dNowIpgum, dTotOldMisu)
                    Else
                        dNowMisu = NowInputPriceSeqNow(txtCcode.Text, iminValue, dNowIpgum, dTotOldMisu)
                    End If
                End If
            Else
                dNowMisu = NowInputPrice2(txtCcode.Text, dNowIpgum, dTotOldMisu)
            End If

            nSpoolLen = SaveSpool("--------------------------------" & Chr(10), 0, True)

            If ChkAT970Prt_Omisu_Opt = "True" Then
                If Not m_sTblnm = "sale" Or g_DBver < "002" Then
                    nSpoolLen = SaveSpool("전미수액:" & Format(dMisuOld, "#,##0.###").PadLeft(23) & vbLf, 0, True)
                Else
                    ' In the seq case, prior sales are added and the seq balance is removed. For
                    ' example, 30,000 + 50,000 - 20,000 prints 60,000.
                    nSpoolLen = SaveSpool("전미수액:" & Format(dMisuOld + nTotprice - dNowOldMisu, "#,##0.###").PadLeft(23) & vbLf, 0, True)
                End If
            End If

            If ChkAT970Prt_Remo_Opt = "True" Then
                nSpoolLen = SaveSpool("  입금액:" & Format(dNowMisu, "#,##0.###").PadLeft(23) & vbLf, 0, True)
            End If

            If ChkAT970Prt_Nmisu_Opt = "True" Then
                If Not m_sTblnm = "sale" Or g_DBver < "002" Then
                    ' Sale total plus opening balance minus the 입금액 value. For example, 10,000 +
                    ' 30,000 - 5,000 = 35,000. The seq branch adds the same adjustment as the 전미수액
                    ' line.
                    dNowMisu2 = dTotIp + dMisuOld - dNowMisu
                Else
                    dNowMisu2 = dTotIp + dMisuOld - dNowMisu + nTotprice - dNowOldMisu
                End If
                nSpoolLen = SaveSpool("현미수액:" & Format(dNowMisu2, "#,##0.###").PadLeft(23) & vbLf & vbLf, 0, True)
            End If


            If ChkAT970Prt_Bank_Opt = "True" Then
                ' The account number comes from the saved options and defaults to the empty
                ' string.
                sBankno = GetOptionValue("AccountNum", "")
                nSpoolLen = SaveSpool("계좌번호:" & sBankno & Chr(10), 0, False)
            End If

            If ChkAT970Prt_Memo_Opt = "True" Then
                nSpoolLen = SaveSpool("================================" & Chr(10), 0, True)
                nSpoolLen = SaveSpool(PrintMemo_Opt & Chr(10), 0, False)
            End If

            If ChkAT970Prt_Sign_Opt = "True" Then
                nSpoolLen = SaveSpool("================================" & Chr(10), 0, True)
                nSpoolLen = SaveSpool(" " & Chr(10), 0, False)
                nSpoolLen = SaveSpool("서명:" & Chr(10), 0, False)
                nSpoolLen = SaveSpool(" " & Chr(10), 0, False)
                ' Three line feeds after the last separator advance the paper past the tear edge.
                nSpoolLen = SaveSpool("================================" & Chr(10) & Chr(10) & Chr(10), 0, True)
            End If


            ' A result of zero or less counts as failure. The method then returns before the close
            ' below.
            If PrintSpool(True) > 0 Then
                MessageBox.Show("출력 데이터 전송" & nSpoolLen.ToString & "Byte")
            Else
                MessageBox.Show("출력에 실패했습니다.")
                Exit Sub
            End If

            sCloseResult = ""
            ' Closes the port after the spool has been sent. The outcome is only recorded in
            ' sCloseResult.
            If ClosePrinter() Then
                sCloseResult = "Close success"
            Else
                sCloseResult = "Close failure"
            End If


        Catch ex As Exception
            ' Any error outside the inner Try ends the print here with its message. If the port
            ' was already opened, it is not closed on this path.
            MessageBox.Show(ex.Message)
        Finally
            ' Closes a reader left open by an exception during one of the customer reads.
            If Not rdr Is Nothing AndAlso Not rdr.IsClosed Then rdr.Close()
        End Try

    End Sub

End Class
