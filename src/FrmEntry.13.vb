' Prints a sales receipt for the customer code in txtCcode, built from the rows of the DGTrade
' grid whose first column holds "√". It first reads the supplier record (a customer row with part
' 9) and the customer's own record, and stops with a message if either reader is Nothing. It then
' prints the sections that the ChkAT970Prt_* option strings switch on: headers, the item lines
' with their running totals, subtotal and sums, the deposit and the outstanding balances, the
' account number, the memo, the signature box and blank lines. The values of m_sTblnm and g_DBver
' pick both the grid's column layout and how the deposit and balances are computed.
Imports System.Data.SqlServerCe
Imports System.Windows.Forms
Imports bbpdaapi.bbpdaapi
Imports System.Math


Partial Public Class FrmEntry
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Prints the receipt line by line: each line is spooled and then printed at once. Any exception
  ''' ends printing with a message, and lines already printed stay on paper.
  ''' </summary>
  Private Sub MC8800p_Print_Basic()
    ' The outer Try covers the database reads as well as printing, so a failed query or a bad grid
    ' value shows its message and stops the receipt at whatever point it reached.
    Try

      Dim sql As String
      Dim rd As SqlCeDataReader = Nothing
      Dim ssAddr1 As String, ssAddr2 As String, ssCeoname As String
      Dim ssAddr3 As String, ssAddr4 As String, ssCeoname1 As String, ssCompname1 As String
      Dim ssTelno As String, ssTelno1 As String
      Dim ssCompsn1 As String
      Dim ssCompgap As String
      Dim PrinttrdNm As String
      Dim dbBuyTotalSum As Double
      Dim dbBuyTotal As Double
      Dim dbBuySum As Double
      Dim dbBuyTotalNow As Double
      Dim dbBuyUprice As String
      Dim dbBuyAmt As String
      Dim dbBuyBox As String

      Dim SaleNom, SaleBox, SaleBarcode As String
      Dim dbSaleUprice, dbSaleAmt As Double
      Dim bPrintBold As Boolean

      Dim printdanga As String


      Dim printQut As String

      Dim i, n As Integer
      Dim dbTotSum As Double
      Dim nowdbTotal As Double
      Dim dbRemo As Double
      Dim nMinSeq As Integer
      Dim nMaxSeq As Integer
      Dim dbNminus As Double
      Dim dbDebt As Double
      Dim nSaleTrade As Integer


      ' Reads the supplier block. The office code comes from SelectGongOfficeCode_Opt when it is
      ' nonzero, and from g_nOcode otherwise.
      sql = ""
      sql += "SELECT compname, ceoname, addr1, addr2, telno1, compsn "
      sql += " FROM customer "
      sql += " WHERE part= 9"
      If SelectGongOfficeCode_Opt = 0 Then
        sql = sql & " AND code = '" & g_nOcode & "' "
      Else
        sql = sql & " AND code = '" & SelectGongOfficeCode_Opt.ToString & "' "
      End If


      ' GetSqlReader fills rd through its second argument. Every use below checks rd for Nothing
      ' before reading and closes it before rd is reused for the next query.
      Call GetSqlReader(sql, rd)
      If Not rd Is Nothing Then
        ' Only the first row is read. A missing row shows the no-data message and stops the
        ' receipt.
        If Not rd.Read() Then
          rd.Close()
          MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
          Exit Sub
        End If
        PrinttrdNm = g_sUsernm
        ssCompname1 = CStr(rd(0))
        ssCeoname1 = CStr(rd(1))
        ssAddr3 = CStr(rd(2))
        ssAddr4 = CStr(rd(3))
        ssTelno1 = CStr(rd(4))
        ssCompsn1 = CStr(rd(5))
        rd.Close()
      Else
        MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
        Exit Sub
      End If

      ' Reads the receiving customer. Rows with part 9 are excluded here, so the supplier record
      ' can't be picked up under the same code.
      sql = ""
      sql += "SELECT compname, ceoname, addr1, addr2,  telno1, curn_baln_buy, curn_baln_sale "
      sql += " FROM customer "
      ' Single quotes in the typed code are doubled, so a code such as A'1 is searched as 'A''1'.
      sql = sql & " WHERE code= '" & txtCcode.Text.Replace("'", "''") & "'"
      sql = sql & " AND part <> 9 "
      Call GetSqlReader(sql, rd)
      If Not rd Is Nothing Then
        Try
          ' Only the first matching row is used. The Finally closes the reader even when a CStr or
          ' CDbl conversion throws, and that exception then reaches the outer Catch.
          rd.Read()
          ssCompgap = CStr(rd(0))
          ssCeoname = CStr(rd(1))
          ssAddr1 = CStr(rd(2))
          ssAddr2 = CStr(rd(3))
          ssTelno = CStr(rd(4))
          ' The previous balance is curn_baln_sale minus curn_baln_buy. For example, a sale
          ' balance of 80,000 and a buy balance of 30,000 give 50,000.
          dbTotSum = CDbl(rd(6) - rd(5))
        Finally
          rd.Close()
        End Try
      Else
        MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
        Exit Sub
      End If


      ' OPT_PrtBold is compared as text, so only the exact string "True" turns bold on. bPrintBold
      ' is passed to every spooled line except the spacer lines inside the item loop.
      If OPT_PrtBold = "True" Then
        bPrintBold = True
      Else
        bPrintBold = False
      End If


      '-------------공급자  머리
      If ChkAT970Prt_Title_Opt = "True" Then
        ' Headings use justification 1 and every other line uses 0. Each heading is set back to 0
        ' before its body lines, so the order of these calls matters.
        dllPrinter.SetJustification_Printer(1)
        dllPrinter.Save_Spool_Printer(m_sPrintTitle & vbCrLf, 3, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)
        ' String.Format with a format string that has no placeholders returns the text unchanged,
        ' so the extra 0 argument here and on similar lines has no effect.
        dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)
      End If

      If ChkAT970Prt_Time_Opt = "True" Then
        dllPrinter.SetJustification_Printer(0)
        dllPrinter.Save_Spool_Printer(String.Format("발행  일시: " & Format(Now, "yyyy-MM-dd HH:mm") & vbCrLf, 0), 0, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)
      End If

      '-------------거래처 머리
      If ChkAT970Prt_Give_Opt = "True" Then
        ' The supplier section uses the values read by the first query, together with the
        ' logged-in user's name and phone number from g_sUsernm and g_sUserhp.
        dllPrinter.SetJustification_Printer(0)
        dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)
        dllPrinter.SetJustification_Printer(1)
        dllPrinter.Save_Spool_Printer(String.Format("공  급  자" & vbCrLf, 2), 2, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)
        dllPrinter.SetJustification_Printer(0)
        dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)

        dllPrinter.Save_Spool_Printer("공  급  자: " & ssCompname1 & vbCrLf, 0, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)
        dllPrinter.Save_Spool_Printer("사업자  NO: " & ssCompsn1 & vbCrLf, 0, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)
        dllPrinter.Save_Spool_Printer("대  표  자: " & ssCeoname1 & vbCrLf, 0, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)
        dllPrinter.Save_Spool_Printer("담  당  자: " & PrinttrdNm & vbCrLf, 0, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)
        dllPrinter.Save_Spool_Printer("담당자  HP: " & g_sUserhp & vbCrLf, 0, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)
        dllPrinter.Save_Spool_Printer("주      소: " & ssAddr3 & ssAddr4 & vbCrLf, 0, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)
        dllPrinter.Save_Spool_Printer("전화  번호: " & ssTelno1 & vbCrLf, 0, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)
      End If

      ' The receiver section uses the values read by the second query, and it is independent of
      ' the supplier section.
      If ChkAT970Prt_Recive_Opt = "True" Then
        dllPrinter.SetJustification_Printer(0)
        dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)
        dllPrinter.SetJustification_Printer(1)
        dllPrinter.Save_Spool_Printer(String.Format("공급받는자" & vbCrLf, 2), 2, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)
        dllPrinter.SetJustification_Printer(0)
        dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)
        dllPrinter.Save_Spool_Printer("공급받는자: " & ssCompgap & vbCrLf, 0, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)
        dllPrinter.Save_Spool_Printer("대  표  자: " & ssCeoname & vbCrLf, 0, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)
        dllPrinter.Save_Spool_Printer("주      소: " & ssAddr1 & ssAddr2 & vbCrLf, 0, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)
        dllPrinter.Save_Spool_Printer("전화  번호: " & ssTelno & vbCrLf, 0, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)
      End If

      '-------------   판매건

      dllPrinter.SetJustification_Printer(0)
      dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bPrintBold)
      dllPrinter.Print_Spool_Printer(True)
      dllPrinter.SetJustification_Printer(1)
      dllPrinter.Save_Spool_Printer(String.Format("판    매" & vbCrLf, 2), 2, bPrintBold)
      dllPrinter.Print_Spool_Printer(True)
      dllPrinter.SetJustification_Printer(0)
      dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bPrintBold)
      dllPrinter.Print_Spool_Printer(True)

      ' The four column-header lines match the four item-line formats printed in the loop. Each
      ' one is gated by the same Sale1 to Sale4 flag, so a header only appears when its line
      ' format does.
      If ChkAT970Prt_Sale1_Opt = "True" Then
        dllPrinter.SetJustification_Printer(0)
        dllPrinter.Save_Spool_Printer(String.Format("상품명                       낱개     단가" & vbCrLf, 0), 0, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)

      End If

      If ChkAT970Prt_Sale2_Opt = "True" Then
        dllPrinter.SetJustification_Printer(0)
        dllPrinter.Save_Spool_Printer(String.Format("규격                         박스     할인" & vbCrLf, 0), 0, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)

      End If

      If ChkAT970Prt_Sale3_Opt = "True" Then
        dllPrinter.SetJustification_Printer(0)
        dllPrinter.Save_Spool_Printer(String.Format("바코드                     총수량   합계액" & vbCrLf, 0), 0, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)

      End If

      If ChkAT970Prt_Sale4_Opt = "True" Then
        dllPrinter.SetJustification_Printer(0)
        dllPrinter.Save_Spool_Printer(String.Format("상품명/규격                총수량   합계액" & vbCrLf, 0), 0, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)

      End If

      dllPrinter.SetJustification_Printer(0)
      dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, bPrintBold)
      dllPrinter.Print_Spool_Printer(True)

      ' The accumulators start at zero. dbBuyTotalSum collects positive line totals, dbBuySum
      ' collects zero or negative ones, and nowdbTotal collects every line total.
      dbBuyTotal = 0
      nowdbTotal = 0
      dbBuyTotalSum = 0
      dbBuySum = 0
      printdanga = PrintDangaNot_Opt
      printQut = PrintQutNot_Opt


      '소계
      nSaleTrade = 0

      ' The loop bound m_RowCount - 2 leaves out the grid's last row. The first pass only counts
      ' the checked rows, so the subtotal line can show the item count.
      For i = 0 To m_RowCount - 2

        '출력 유무
        If Me.DGTrade(i, 0) = "√" Then
          nSaleTrade = nSaleTrade + 1

        End If

      Next

      Dim nSaleCount As Integer = 0
      For i = 0 To m_RowCount - 2
        '출력 유무
        If Me.DGTrade(i, 0) = "√" Then

          ' Two grid layouts are handled. When the table isn't "sale", or g_DBver sorts before
          ' "002" as a string, name, spec, quantities and prices start at column 1. Otherwise
          ' column 1 holds a sequence number and every field moves one column to the right, as in
          ' the Else branch.
          If Not (Me.m_sTblnm = "sale") Or g_DBver < "002" Then

            ' Commas are removed before Val, so "1,234" becomes 1234. These three values are
            ' stored in String variables and printed as they are, right-aligned to 3 characters.
            dbBuyBox = Val(Me.DGTrade(i, 4).ToString().Replace(",", ""))
            dbBuyAmt = Val(Me.DGTrade(i, 3).ToString().Replace(",", ""))
            dbBuyUprice = Val(Me.DGTrade(i, 5).ToString().Replace(",", ""))

            dbSaleUprice = Val(Me.DGTrade(i, 6).ToString().Replace(",", ""))
            dbSaleAmt = Val(Me.DGTrade(i, 7).ToString().Replace(",", ""))
            dbBuyTotal = Val(Me.DGTrade(i, 8).ToString().Replace(",", ""))
            ' When the first cbWhere entry is selected, the amount printed in the discount column
            ' of the second line format is forced to 0.
            If Me.cbWhere.SelectedIndex = 0 Then
              dbSaleAmt = 0
            End If

            ' The split by sign separates returns from normal sales. For example, line totals of
            ' 10,000 and -3,000 give a normal total of 10,000, a return total of -3,000 and a
            ' subtotal of 7,000.
            If dbBuyTotal > 0 Then

              dbBuyTotalSum = dbBuyTotalSum + dbBuyTotal
            Else
              dbBuySum = dbBuySum + dbBuyTotal
            End If

            nowdbTotal = nowdbTotal + dbBuyTotal

            ' With the barcode option on, the barcode field is blank padding. Otherwise the
            ' product code in column 11 is converted through PcodeToBcode.
            If PrintBarcodeNot_Opt = "True" Then
              SaleBarcode = HLeft(" ", 29, False)
            Else
              SaleBarcode = HLeft(PcodeToBcode(Me.DGTrade(i, 11)), 29, False)
            End If

            SaleNom = HLeft(Me.DGTrade(i, 1), 29, False)
            If PrintNormNot_Opt = True Then
              SaleBox = ""
            Else
              SaleBox = HLeft(Me.DGTrade(i, 2), 29, False)
            End If

            If ChkAT970Prt_Sale1_Opt = "True" Then
              dllPrinter.SetJustification_Printer(0)
              ' Each item line is the 29-width text field, then a 3-character quantity, then a
              ' 10-character amount in #,##0.### format (1234.5 prints as "1,234.5"). This fills
              ' the 42-character rule line when HLeft returns 29 characters.
              dllPrinter.Save_Spool_Printer(SaleNom & Format(dbBuyBox.ToString(), "").PadLeft(3) & Format(dbSaleUprice, "#,##0.###").PadLeft(10) & vbCrLf, 0, bPrintBold)
              dllPrinter.Print_Spool_Printer(True)
            End If

            If ChkAT970Prt_Sale2_Opt = "True" Then
              dllPrinter.SetJustification_Printer(0)
              dllPrinter.Save_Spool_Printer(SaleBox & Format(dbBuyAmt.ToString(), "").PadLeft(3) & Format(dbSaleAmt, "#,##0.###").PadLeft(10) & vbCrLf, 0, bPrintBold)
              dllPrinter.Print_Spool_Printer(True)
            End If

            If ChkAT970Prt_Sale3_Opt = "True" Then
              dllPrinter.SetJustification_Printer(0)
              dllPrinter.Save_Spool_Printer(SaleBarcode & Format(dbBuyUprice.ToString(), "").PadLeft(3) & Format(dbBuyTotal, "#,##0.###").PadLeft(10) & vbCrLf, 0, bPrintBold)
              dllPrinter.Print_Spool_Printer(True)
            End If

            If ChkAT970Prt_Sale4_Opt = "True" Then
              dllPrinter.SetJustification_Printer(0)
              dllPrinter.Save_Spool_Printer(HLeft(Me.DGTrade(i, 1) & "/" & Me.DGTrade(i, 2), 29, False) & Format(dbBuyUprice.ToString(), "").PadLeft(3) & Format(dbBuyTotal, "#,##0.###").PadLeft(10) & vbCrLf, 0, bPrintBold)
              dllPrinter.Print_Spool_Printer(True)
            End If

            If PrintDivLine_Opt = "True" Then
              dllPrinter.SetJustification_Printer(0)
              dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, bPrintBold)
              dllPrinter.Print_Spool_Printer(True)
            End If
            nSaleCount = nSaleCount + 1

            ' nSaleCount counts only the printed rows, so with spacing on, the fixed blank line
            ' follows the 10th, 20th and later items.
            If m_bPrintSpaceLine = True Then
              If (nSaleCount Mod 10) = 0 Then ' 10줄마다 한줄씩 빈줄 추가
                dllPrinter.Save_Spool_Printer(vbCrLf, 0, False)
                dllPrinter.Print_Spool_Printer(True)
              End If
            End If

          Else
            ' Sequence-numbered layout: the same logic as the branch above, with each column index
            ' one higher. The barcode's product code is read from column 12.
            dbBuyBox = Val(Me.DGTrade(i, 5).ToString().Replace(",", ""))
            dbBuyAmt = Val(Me.DGTrade(i, 4).ToString().Replace(",", ""))
            dbBuyUprice = Val(Me.DGTrade(i, 6).ToString().Replace(",", ""))
            dbSaleUprice = Val(Me.DGTrade(i, 7).ToString().Replace(",", ""))
            dbSaleAmt = Val(Me.DGTrade(i, 8).ToString().Replace(",", ""))
            dbBuyTotal = Val(Me.DGTrade(i, 9).ToString().Replace(",", ""))

            If Me.cbWhere.SelectedIndex = 0 Then
              dbSaleAmt = 0
            End If
            If dbBuyTotal > 0 Then
              dbBuyTotalSum = dbBuyTotalSum + dbBuyTotal
            Else
              dbBuySum = dbBuySum + dbBuyTotal
            End If
            nowdbTotal = nowdbTotal + dbBuyTotal

            If PrintBarcodeNot_Opt = "True" Then
              SaleBarcode = HLeft(" ", 29, False)
            Else
              SaleBarcode = HLeft(PcodeToBcode(Me.DGTrade(i, 12)), 29, False)
            End If


            SaleNom = HLeft(Me.DGTrade(i, 2), 29, False)
            If PrintNormNot_Opt = True Then
              SaleBox = ""
            Else
              SaleBox = HLeft(Me.DGTrade(i, 3), 29, False)
            End If

            If ChkAT970Prt_Sale1_Opt = "True" Then
              dllPrinter.SetJustification_Printer(0)
              dllPrinter.Save_Spool_Printer(SaleNom & Format(dbBuyBox.ToString(), "").PadLeft(3) & Format(dbSaleUprice, "#,##0.###").PadLeft(10) & vbCrLf, 0, bPrintBold)
              dllPrinter.Print_Spool_Printer(True)
            End If

            If ChkAT970Prt_Sale2_Opt = "True" Then
              dllPrinter.SetJustification_Printer(0)
              dllPrinter.Save_Spool_Printer(SaleBox & Format(dbBuyAmt.ToString(), "").PadLeft(3) & Format(dbSaleAmt, "#,##0.###").PadLeft(10) & vbCrLf, 0, bPrintBold)
              dllPrinter.Print_Spool_Printer(True)
            End If

            If ChkAT970Prt_Sale3_Opt = "True" Then
              dllPrinter.SetJustification_Printer(0)
              dllPrinter.Save_Spool_Printer(SaleBarcode & Format(dbBuyUprice.ToString(), "").PadLeft(3) & Format(dbBuyTotal, "#,##0.###").PadLeft(10) & vbCrLf, 0, bPrintBold)
              dllPrinter.Print_Spool_Printer(True)
            End If

            If ChkAT970Prt_Sale4_Opt = "True" Then
              dllPrinter.SetJustification_Printer(0)
              dllPrinter.Save_Spool_Printer(HLeft(Me.DGTrade(i, 2) & "/" & Me.DGTrade(i, 3), 29, False) & Format(dbBuyUprice.ToString(), "").PadLeft(3) & Format(dbBuyTotal, "#,##0.###").PadLeft(10) & vbCrLf, 0, bPrintBold)
              dllPrinter.Print_Spool_Printer(True)
            End If

            If PrintDivLine_Opt = "True" Then
              dllPrinter.SetJustification_Printer(0)
              dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, bPrintBold)
              dllPrinter.Print_Spool_Printer(True)
            End If

            nSaleCount = nSaleCount + 1

            If m_bPrintSpaceLine = True Then
              If (nSaleCount Mod 10) = 0 Then ' 10줄마다 한줄씩 빈줄 추가
                dllPrinter.Save_Spool_Printer(vbCrLf, 0, False)
                dllPrinter.Print_Spool_Printer(True)
              End If
            End If


          End If
        End If

      Next

      ' When divider lines are printed after every item, the last item already ends with one, so
      ' this closing rule only prints when they are off.
      If PrintDivLine_Opt = "False" Then
        dllPrinter.SetJustification_Printer(0)
        dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)
      End If

      dllPrinter.SetJustification_Printer(0)
      ' The count comes from the first pass over the grid. For example, 3 checked rows totalling
      ' 7,000 print " 3" as the count and 7,000 right-aligned to 22 characters.
      dllPrinter.Save_Spool_Printer("소계(품목수량:" & nSaleTrade.ToString().PadLeft(2) & "건):" & Format(nowdbTotal, "#,##0.###").PadLeft(22) & vbCrLf, 0, bPrintBold)
      dllPrinter.Print_Spool_Printer(True)

      dllPrinter.SetJustification_Printer(0)
      dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bPrintBold)
      dllPrinter.Print_Spool_Printer(True)

      If ChkAT970Prt_BuyT1_Opt = "True" Then
        dllPrinter.SetJustification_Printer(0)
        dllPrinter.Save_Spool_Printer(String.Format("정상매출액: " & Format(dbBuyTotalSum, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)
      End If

      If ChkAT970Prt_BuyT2_Opt = "True" Then
        dllPrinter.SetJustification_Printer(0)
        dllPrinter.Save_Spool_Printer(String.Format("반품매출액: " & Format(dbBuySum, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)
      End If

      dllPrinter.SetJustification_Printer(0)
      dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, bPrintBold)
      dllPrinter.Print_Spool_Printer(True)

      '합계
      If ChkAT970Prt_Total_Opt = "True" Then
        dllPrinter.SetJustification_Printer(0)
        dllPrinter.Save_Spool_Printer(String.Format("합계: " & Format(nowdbTotal, "#,##0.###").PadLeft(15) & vbCrLf, 2), 2, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)
      End If


      ' Only the sequence-numbered layout needs the range of checked sequence numbers and the
      ' earlier sales total dbDebt. The other path leaves both nMinSeq and dbDebt at 0.
      If Me.m_sTblnm = "sale" And g_DBver >= "002" Then
        ' These start values are kept if no row is checked, which leaves nMinSeq > nMaxSeq, so the
        ' single-seq call below is used. The first checked row always sets nMinSeq.
        nMinSeq = 99
        nMaxSeq = 0
        Dim bSeqFound As Boolean = False
        For i = 0 To m_RowCount - 2
          '출력 유무
          If Me.DGTrade(i, 0) = "√" Then
            ' bSeqFound makes the first checked row set nMinSeq, whatever its value. Later rows
            ' can only lower nMinSeq or raise nMaxSeq. For example, checked sequences 3, 5 and 4
            ' give nMinSeq 3 and nMaxSeq 5.
            If Not bSeqFound OrElse nMinSeq > Val(DGTrade(i, 1)) Then nMinSeq = Val(DGTrade(i, 1))
            If nMaxSeq < Val(DGTrade(i, 1)) Then nMaxSeq = Val(DGTrade(i, 1))
            bSeqFound = True
          End If
        Next
        Try
          sql = ""
          sql += "SELECT sum(total) as total "
          sql += " FROM sale "
          sql = sql & " WHERE ccode = '" & txtCcode.Text.Replace("'", "''") & "'"
          ' Sums this customer's sale totals with a sequence below the lowest checked one, that
          ' is, the sales before the ones on this receipt.
          sql = sql & " AND seq < " & nMinSeq.ToString()

          Call GetSqlReader(sql, rd)
          If Not rd Is Nothing Then
            ' SUM returns a single row. A NULL sum (no earlier sales) gives an empty string from
            ' ToString, and Val turns that into 0.
            Do While rd.Read()
              dbDebt = Val(rd("total").ToString())
            Loop
          Else
            dbDebt = 0
          End If
        Catch ex As Exception
          MessageBox.Show(ex.Message)
        Finally
          If Not rd Is Nothing Then rd.Close()
        End Try
      End If


      Dim dbNowAllMisu As Double = 0
      Dim dbNowMisu As Double = 0
      ' The ChkSeqInputPrice option, read as text and converted with CBool, decides whether the
      ' sequence-aware deposit functions are used. When it is off, or the layout isn't
      ' sequence-numbered, NowInputPrice2 supplies dbRemo.
      If CBool(GetOptionValue("ChkSeqInputPrice", "True")) Then
        If Not (Me.m_sTblnm = "sale") Or g_DBver < "002" Then
          dbRemo = NowInputPrice2(txtCcode.Text, dbNowAllMisu, dbNowMisu)
        Else
          dbNminus = NowInputPriceSeq(txtCcode.Text, nMinSeq, dbNowAllMisu, dbNowMisu)
          ' The combined test reduces to nMinSeq < nMaxSeq. A range of checked sequences uses the
          ' multi-sequence call, while a single sequence, or no checked row, uses the
          ' single-sequence call with nMinSeq.
          If nMinSeq <> nMaxSeq And nMinSeq < nMaxSeq Then
            dbRemo = NowInputPriceSeqMulti(txtCcode.Text, nMinSeq, nMaxSeq, dbNowAllMisu, dbNowMisu)
          Else
            dbRemo = NowInputPriceSeqNow(txtCcode.Text, nMinSeq, dbNowAllMisu, dbNowMisu)
          End If
        End If
      Else
        dbRemo = NowInputPrice2(txtCcode.Text, dbNowAllMisu, dbNowMisu)
      End If

      '입금액
      dllPrinter.SetJustification_Printer(0)
      dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, bPrintBold)
      dllPrinter.Print_Spool_Printer(True)
      ' dbRemo is the deposit amount returned by whichever NowInputPrice function ran above.
      If ChkAT970Prt_Remo_Opt = "True" Then

        dllPrinter.SetJustification_Printer(0)
        dllPrinter.Save_Spool_Printer(String.Format("    입금액: " & Format(dbRemo, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)
      End If

      If ChkAT970Prt_Omisu_Opt = "True" Then
        If Not (Me.m_sTblnm = "sale") Or g_DBver < "002" Then
          dllPrinter.SetJustification_Printer(0)
          dllPrinter.Save_Spool_Printer(String.Format("전  미수액: " & Format(dbTotSum, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, bPrintBold)
          dllPrinter.Print_Spool_Printer(True)
        Else
          dllPrinter.SetJustification_Printer(0)
          ' In the sequence layout the previous balance is adjusted by the earlier sales total and
          ' by dbNminus. For example, 50,000 + 20,000 - 15,000 prints 55,000.
          dllPrinter.Save_Spool_Printer(String.Format("전  미수액: " & Format(dbTotSum + dbDebt - dbNminus, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, bPrintBold)
          dllPrinter.Print_Spool_Printer(True)
        End If
      End If
      ' The current balance is the previous balance plus this receipt's subtotal minus the
      ' deposit. For example, 50,000 + 7,000 - 5,000 gives 52,000. The sequence path also adds
      ' dbDebt and subtracts dbNminus, which keeps it consistent with the previous-balance line
      ' above.
      If ChkAT970Prt_Nmisu_Opt = "True" Then
        If Not (Me.m_sTblnm = "sale") Or g_DBver < "002" Then
          dbBuyTotalNow = nowdbTotal + dbTotSum - dbRemo
        Else
          dbBuyTotalNow = nowdbTotal + dbTotSum - dbRemo + dbDebt - dbNminus
        End If

        dllPrinter.SetJustification_Printer(0)
        dllPrinter.Save_Spool_Printer(String.Format("현  미수액: " & Format(dbBuyTotalNow, "#,##0.###").PadLeft(30) & vbCrLf, 0), 0, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)
      End If

      '계좌번호

      Dim strAccount As String = GetOptionValue("AccountNum", "")
      ' The account number is read from the AccountNum option even when this section is off. When
      ' the option is not set, the value given to GetOptionValue is used instead.
      If ChkAT970Prt_Bank_Opt = "True" Then

        dllPrinter.SetJustification_Printer(0)
        dllPrinter.Save_Spool_Printer("계좌  번호: " & strAccount & vbCrLf, 0, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)

      End If

      If ChkAT970Prt_Memo_Opt = "True" Then
        ' The memo section is skipped when PrintMemo_Opt is empty, even with the memo flag on, so
        ' no lone rule line is printed.
        If Not PrintMemo_Opt = "" Then
          dllPrinter.SetJustification_Printer(0)
          dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bPrintBold)
          dllPrinter.Print_Spool_Printer(True)

          dllPrinter.SetJustification_Printer(0)
          dllPrinter.Save_Spool_Printer(PrintMemo_Opt & vbCrLf, 0, bPrintBold)
          dllPrinter.Print_Spool_Printer(True)

        End If
      End If


      ' The signature box is a rule line, a blank line, the signature label printed with the same
      ' second argument as the section titles, another blank line, and a closing rule line.
      If ChkAT970Prt_Sign_Opt = "True" Then
        dllPrinter.SetJustification_Printer(0)
        dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)

        dllPrinter.SetJustification_Printer(0)
        dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)

        dllPrinter.SetJustification_Printer(0)
        dllPrinter.Save_Spool_Printer(String.Format("서명 : " & vbCrLf, 2), 2, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)

        dllPrinter.SetJustification_Printer(0)
        dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)

        dllPrinter.SetJustification_Printer(0)
        dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)
      End If

      '--빈줄

      For n = 0 To OPT_PrtBlank
        ' The loop runs OPT_PrtBlank + 1 times, so a value of 2 feeds three blank lines at the end
        ' of the receipt.
        dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0, bPrintBold)
        dllPrinter.Print_Spool_Printer(True)
      Next


    Catch ex As Exception
      ' Only the exception's message is shown. The receipt is not reprinted or rolled back.
      MessageBox.Show(ex.Message)
    Finally
    End Try
  End Sub

End Class
