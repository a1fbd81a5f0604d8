' Validates the entry form and works out quantity, discount, amount, tax and total for one product
' line. It then writes the line as an INSERT or UPDATE into the table named by m_sTblnm, which is
' order_m, buy or sale. Control runs straight through SellBuy_Save: input checks, quantity and
' discount arithmetic, an optional stock warning, GetCalcVat, and then a Select Case that builds a
' single SQL string. For buy and sale, the stock change goes through UpdateCurnInvnQnt before that
' SQL runs, and is undone if SqlExecute fails. Only after a successful write does it update
' special prices, refresh the trader, call MesaageSave and clear the inputs.
#Region "Import Namespaces"

Imports System.Data.SqlServerCe

#End Region

Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Makes a string usable inside a single-quoted SQL literal by doubling each apostrophe, so
    ''' "O'Neil" becomes "O''Neil". Nothing yields an empty string, so callers never concatenate a
    ''' null.
    ''' </summary>
    Private Shared Function EscapeSqlText(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Saves one entry line. A failed input check, a declined stock warning, a failed seq query or
    ''' a failed statement each shows a message and returns without clearing the form, so the user
    ''' can correct the input and retry.
    ''' </summary>
    Private Sub SellBuy_Save()
        Dim sCode As String                 '거래처코드
        Dim sPCode As String                '상품코드
        Dim dDc As Double                   '할인액
        Dim dPrice As Double                '단가
        Dim dAMOUNT As Double               '금액
        Dim dVat As Double                  '세액
        Dim dTOTAL As Double                '총금액
        Dim dQty As Double                  '수량
        Dim lBoxQty As Double
        Dim sodate As String                '주문일
        Dim sscode As Integer               'storage code
        Dim sCurnQnt As Long                'current inventory qnt
        Dim pacq As Double
        Dim Dd As SqlCeDataReader = Nothing
        ' Sequence number written to sale.seq by the sale inserts used for schemas from "002" on.
        Dim Old_Seqno As Integer
        Dim dPiceQty As Double = 0

        Try
            ' Either quantity may be zero, but not both. Negative values pass this check and flow
            ' through as negative quantities. And evaluates both sides.
            If Val(txtQty.Text) = 0 And Val(TxtBoxQnt.Text) = 0 Then
                MessageBox.Show("수량을 입력하세요.")
                Exit Sub
            End If
            If txtPName.Text = "" Then
                MessageBox.Show("상품을 검색하세요.")
                Exit Sub
            End If
            If txtCcode.Text = "" Then
                MessageBox.Show("거래처를 정확히 검색하세요")
                Exit Sub
            End If
            If txtPCode.Text = "" Then
                MessageBox.Show("상품을 정확히 검색하세요")
                Exit Sub
            End If

            sCode = txtCcode.Text
            sPCode = txtPCode.Text
            ' Pieces and boxes are read with Val, which stops at the first non-numeric character
            ' and gives 0 for empty text.
            dPiceQty = Val(txtQty.Text)
            lBoxQty = Val(TxtBoxQnt.Text)
            ' Thousands separators are removed first because Val would stop at the comma, reading
            ' "12,500" as 12.
            dPrice = Val(DdPrice.Text.Replace(",", ""))
            ' sodate is today's date, not the order-date picker, and is only passed to buy_Check
            ' and sale_Check.
            sodate = Format(Now(), "yyyy-MM-dd")
            ' Units per box come from product_m.packqnt. If the product row is missing or the
            ' value is empty, Val yields 0, and boxes then add nothing to the quantity.
            pacq = Val(GetSqlScalar("product_m", "packqnt", "code = '" & EscapeSqlText(sPCode) & "' "))

            ' Total units, e.g. 2 boxes of 12 plus 3 pieces gives 27.
            dQty = lBoxQty * pacq + dPiceQty            '수량

            '박스수량 박스당 낱개수auto select
            If SelectBoxAutoCalc_Opt = True Then
                ' With auto-calc on, the total is re-split into whole boxes and leftover pieces,
                ' so 27 units at 12 per box become 2 boxes and 3 pieces even if 1 box and 15
                ' pieces were typed. The pacq > 0 guard avoids dividing by zero when the pack size
                ' is unknown.
                If pacq > 0 Then
                    ' The \ operator converts both operands to Long before dividing, so the result
                    ' is a whole number of boxes.
                    lBoxQty = dQty \ pacq
                    dPiceQty = dQty Mod pacq
                End If
            End If


            ' SelectDCKind_Opt chooses whether the discount applies to the whole line (0) or per
            ' unit (1). SelectDCGubun_Opt chooses a fixed amount (0) or a percentage (any other
            ' value). Any other DCKind value leaves dDc at 0.
            If SelectDCKind_Opt = 0 Then
                If SelectDCGubun_Opt = 0 Then
                    ' Fixed line discount taken exactly as typed, e.g. 500.
                    dDc = Val(TxtDC.Text.Replace(",", ""))
                Else
                    If m_iTaxmode = 2 Then
                        ' In tax mode 2 the base is scaled by 1.1 before the percentage: 10 units
                        ' at 1000 with 5% gives 10 * 1000 * 1.1 * 0.05 = 550.
                        dDc = RoundArith(dQty * dPrice * 1.1 * (Val(TxtDC.Text.Replace(",", "")) / 100), 0)
                    Else
                        ' Otherwise the rounded line value is the base, so 10 * 1000 = 10000 at 5%
                        ' gives 500. The product is not rounded again, so fractional percentages
                        ' can leave decimals here.
                        dDc = RoundArith(dPrice * dQty, 0) * (Val(TxtDC.Text.Replace(",", "")) / 100)
                    End If
                End If
            ElseIf SelectDCKind_Opt = 1 Then
                If SelectDCGubun_Opt = 0 Then
                    ' Per-unit fixed discount: 10 units at 50 off each gives 500.
                    dDc = dQty * Val(TxtDC.Text.Replace(",", ""))
                Else
                    ' Per-unit percentage: 5% of a 1000 price is 50 per unit, times 10 units gives
                    ' 500, rounded to whole units.
                    dDc = RoundArith(dQty * (dPrice * (Val(TxtDC.Text.Replace(",", "")) / 100)), 0)
                End If
            End If

            ' The storage item's text is expected to begin with a numeric code followed by a
            ' space. The code is read from the text up to and including that space, so "3 Main"
            ' gives 3. With no space, InStr returns 0, Left returns "", and sscode becomes 0.
            Dim iAtPos As Integer = InStr(cbStorage.SelectedItem, " ")
            sscode = Val(Strings.Left(cbStorage.SelectedItem, iAtPos))

            ' Current stock is the sum of invn_real.qnt for this product in the selected storage.
            ' With no rows the result is empty, and Val turns it into 0.
            sCurnQnt = Val(GetSqlScalar("invn_real", "sum(qnt)", "pcode = '" & EscapeSqlText(sPCode) & "' AND scode = " & sscode))

            ' The shortage warning runs only when cbWhere is at index 2 and SelectStockMsg_Opt is
            ' the string "True". No is the default button, and answering No aborts before anything
            ' is written.
            If cbWhere.SelectedIndex = 2 Then
                '재고 없으면
                If SelectStockMsg_Opt = "True" Then
                    ' Zero or negative quantities never trigger the warning. For example, stock of
                    ' 5 with 8 requested asks for confirmation.
                    If dQty > 0 AndAlso sCurnQnt < dQty Then  '계산서에서  차감인경우에만 체크
                        If MessageBox.Show("재고가 부족합니다. 그래도 처리하시겠습니까?", "재고부족", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                            Exit Sub
                        End If
                    End If
                End If
            End If

            ' GetCalcVat writes the amount and tax for the entered quantity and price back into
            ' dAMOUNT and dVat, which have no other assignment before this.
            Call GetCalcVat(sCode, sPCode, dQty, dPrice, dAMOUNT, dVat)

            ' Total is amount plus tax minus discount, rounded to g_iWonDecNum places, e.g. 10000
            ' + 1000 - 500 = 10500.
            dTOTAL = RoundArith(dAMOUNT + dVat - dDc, g_iWonDecNum)

            Dim sSaveSql As String = ""

            ' Each branch leaves one statement in sSaveSql, which runs once after the Select. A
            ' table name that matches no Case leaves it empty.
            Select Case m_sTblnm

                ' Order rows take their dates from the two pickers plus a yyMMddHHmm timestamp in
                ' otime, and this branch makes no stock update.
                Case "order_m"
                    sSaveSql &= " INSERT INTO order_m (ccode, cname, pcode, pname, pnorm, qnt, price, amount, tax, total, odate, pdate, otime, dc, boxqnt, piceqnt ) "
                    sSaveSql &= " VALUES ("
                    sSaveSql &= "  '" & EscapeSqlText(txtCcode.Text) & "'"
                    sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtCName.Text) & "'"
                    sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtPCode.Text) & "'"
                    sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtPName.Text) & "'"
                    sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtPNorm.Text) & "'"
                    sSaveSql = sSaveSql & ", " & dQty
                    sSaveSql = sSaveSql & ", " & dPrice
                    sSaveSql = sSaveSql & ", " & dAMOUNT
                    sSaveSql = sSaveSql & ", " & dVat
                    sSaveSql = sSaveSql & ", " & dTOTAL
                    ' ToShortDateString follows the machine's culture, so DataFormatChange
                    ' receives the date in whatever short format that culture uses.
                    sSaveSql = sSaveSql & ", '" & DataFormatChange(Me.dtODate.Value.ToShortDateString) & "'"
                    sSaveSql = sSaveSql & ", '" & DataFormatChange(Me.dtPDate.Value.ToShortDateString) & "'"
                    sSaveSql = sSaveSql & ", '" & Format(Now(), "yyMMddHHmm") & "'"

                    ' The dc column in order_m receives a flag from cbDate, 1 for index 0 and 0
                    ' for index 1, rather than the discount amount computed above.
                    Select Case cbDate.SelectedIndex
                        Case 0
                            sSaveSql = sSaveSql & ", 1"
                        Case 1
                            sSaveSql = sSaveSql & ", 0"
                    End Select
                    ' Box and piece counts are the values as possibly re-split by the auto-calc
                    ' step.
                    sSaveSql = sSaveSql & ", " & lBoxQty
                    sSaveSql = sSaveSql & ", " & dPiceQty
                    sSaveSql &= ")"

                ' When SelectQntUse_Opt is "True", a matching purchase row found by buy_Check is
                ' merged into rather than duplicated. Otherwise every save inserts a new row.
                Case "buy"
                    '수불 즉시갱신
                    If SelectQntUse_Opt = "True" Then
                        '수정이아니면 insert, 수정이면 수량 update
                        If buy_Check(sscode, sCode, sPCode, sodate) = False Then
                            ' buy_Check returned False, so a fresh row is inserted with today's
                            ' date and an HHmm time.
                            sSaveSql &= " INSERT INTO buy (scode, ccode, cname, pcode, pname, pnorm, qnt, price, amount, tax, dc, total, dealdate, dealtime, boxqnt, piceqnt  "
                            ' g_DBver is compared as a string, so "008" orders correctly against
                            ' other codes only while all of them keep the same zero-padded width.
                            ' createdate is added to both the column list and the values under the
                            ' same test, which keeps the two aligned.
                            If g_DBver >= "008" Then
                                sSaveSql &= ",createdate "
                            End If
                            sSaveSql &= ") VALUES ("
                            sSaveSql = sSaveSql & " " & sscode
                            sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtCcode.Text) & "'"
                            sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtCName.Text) & "'"
                            sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtPCode.Text) & "'"
                            sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtPName.Text) & "'"
                            sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtPNorm.Text) & "'"
                            sSaveSql = sSaveSql & ", " & dQty
                            sSaveSql = sSaveSql & ", " & dPrice
                            sSaveSql = sSaveSql & ", " & dAMOUNT
                            sSaveSql = sSaveSql & ", " & dVat
                            sSaveSql = sSaveSql & ", " & dDc
                            sSaveSql = sSaveSql & ", " & dTOTAL
                            sSaveSql = sSaveSql & ", '" & Format(Now(), "yyyy-MM-dd") & "'"
                            sSaveSql = sSaveSql & ", '" & Format(Now(), "HHmm") & "'"
                            sSaveSql = sSaveSql & ", " & lBoxQty
                            sSaveSql = sSaveSql & ", " & dPiceQty

                            If g_DBver >= "008" Then
                                sSaveSql = sSaveSql & ", '" & Format(Now(), "yyyy-MM-dd") & "'"
                            End If

                            sSaveSql &= ")"
                        Else
                            ' Merging recomputes amount and tax for the combined quantity dQty +
                            ' m_OldQnt; for example, 5 already saved plus 3 now gives 8.
                            Call GetCalcVat(sCode, sPCode, dQty + m_OldQnt, dPrice, dAMOUNT, dVat)
                            ' The discount subtracted is the old discount plus this entry's,
                            ' matching the dc value written below.
                            dTOTAL = RoundArith(dAMOUNT + dVat - (dDc + m_OldDC), g_iWonDecNum)

                            sSaveSql = ""
                            sSaveSql &= "UPDATE buy SET "
                            sSaveSql = sSaveSql & "  scode = " & sscode
                            sSaveSql = sSaveSql & ", ccode = '" & EscapeSqlText(txtCcode.Text) & "'"
                            sSaveSql = sSaveSql & ", cname = '" & EscapeSqlText(txtCName.Text) & "'"
                            sSaveSql = sSaveSql & ", pcode = '" & EscapeSqlText(txtPCode.Text) & "'"
                            sSaveSql = sSaveSql & ", pname = '" & EscapeSqlText(txtPName.Text) & "'"
                            sSaveSql = sSaveSql & ", pnorm = '" & EscapeSqlText(txtPNorm.Text) & "'"
                            sSaveSql = sSaveSql & ", qnt = " & dQty + m_OldQnt
                            sSaveSql = sSaveSql & ", price = " & dPrice
                            sSaveSql = sSaveSql & ", amount = " & dAMOUNT
                            sSaveSql = sSaveSql & ", tax = " & dVat
                            sSaveSql = sSaveSql & ", dc = " & dDc + m_OldDC
                            sSaveSql = sSaveSql & ", total = " & dTOTAL
                            sSaveSql = sSaveSql & ", dealdate = '" & Format(Now(), "yyyy-MM-dd") & "'"
                            sSaveSql = sSaveSql & ", dealtime = '" & Format(Now(), "HHmm") & "'"
                            sSaveSql = sSaveSql & ", boxqnt = " & lBoxQty + m_OldBoxQnt
                            sSaveSql = sSaveSql & ", piceqnt = " & dPiceQty + m_OldPiceQnt
                            ' The merged row is found by m_OldCode. Neither it nor the other m_Old
                            ' values are assigned in this method.
                            sSaveSql = sSaveSql & " WHERE code = " & m_OldCode

                        End If
                        ' Stock moves by this entry's dQty only, not the merged total, and
                        ' purchases add to stock. This runs before the statement executes, which
                        ' is why a failed statement reverses it.
                        Call UpdateCurnInvnQnt(txtPCode.Text, dQty, sscode)
                        '수불 즉시갱신
                    Else
                        ' Without merging, every purchase becomes a new row, built the same way as
                        ' the insert above.
                        sSaveSql &= " INSERT INTO buy (scode, ccode, cname, pcode, pname, pnorm, qnt, price, amount, tax, dc, total, dealdate, dealtime, boxqnt, piceqnt "
                        If g_DBver >= "008" Then
                            sSaveSql &= ",createdate "
                        End If
                        sSaveSql &= ")VALUES ("
                        sSaveSql = sSaveSql & " " & sscode
                        sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtCcode.Text) & "'"
                        sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtCName.Text) & "'"
                        sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtPCode.Text) & "'"
                        sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtPName.Text) & "'"
                        sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtPNorm.Text) & "'"
                        sSaveSql = sSaveSql & ", " & dQty
                        sSaveSql = sSaveSql & ", " & dPrice
                        sSaveSql = sSaveSql & ", " & dAMOUNT
                        sSaveSql = sSaveSql & ", " & dVat
                        sSaveSql = sSaveSql & ", " & dDc
                        sSaveSql = sSaveSql & ", " & dTOTAL
                        sSaveSql = sSaveSql & ", '" & Format(Now(), "yyyy-MM-dd") & "'"
                        sSaveSql = sSaveSql & ", '" & Format(Now(), "HHmm") & "'"
                        sSaveSql = sSaveSql & ", " & lBoxQty
                        sSaveSql = sSaveSql & ", " & dPiceQty
                        If g_DBver >= "008" Then
                            sSaveSql = sSaveSql & ", '" & Format(Now(), "yyyy-MM-dd") & "'"
                        End If
                        sSaveSql &= ")"
                        ' Same stock increase as in the merging path.
                        Call UpdateCurnInvnQnt(txtPCode.Text, dQty, sscode)
                    End If

                ' Sales follow the same layout as purchases, but subtract from stock and, from
                ' schema "002" on, carry a seq number and extra columns.
                Case "sale"
                    'sale
                    '수불 즉시갱신
                    If SelectQntUse_Opt = "True" Then
                        '수정이아니면 insert, 수정이면 수량 update
                        If sale_Check(sscode, sCode, sPCode, sodate) = False Then
                            ' Schemas older than "002" take the plain insert with no seq column.
                            If g_DBver < "002" Then
                                sSaveSql &= " INSERT INTO sale (scode, ccode, cname, pcode, pname, pnorm, qnt, price, amount, tax, dc, total, dealdate, dealtime, boxqnt, piceqnt "
                                If g_DBver >= "008" Then
                                    sSaveSql &= ",createdate "
                                End If
                                sSaveSql &= ")VALUES ("
                                sSaveSql = sSaveSql & " " & sscode
                                sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtCcode.Text) & "'"
                                sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtCName.Text) & "'"
                                sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtPCode.Text) & "'"
                                sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtPName.Text) & "'"
                                sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtPNorm.Text) & "'"
                                sSaveSql = sSaveSql & ", " & dQty
                                sSaveSql = sSaveSql & ", " & dPrice
                                sSaveSql = sSaveSql & ", " & dAMOUNT
                                sSaveSql = sSaveSql & ", " & dVat
                                sSaveSql = sSaveSql & ", " & dDc
                                sSaveSql = sSaveSql & ", " & dTOTAL
                                sSaveSql = sSaveSql & ", '" & Format(Now(), "yyyy-MM-dd") & "'"
                                sSaveSql = sSaveSql & ", '" & Format(Now(), "HHmm") & "'"
                                sSaveSql = sSaveSql & ", " & lBoxQty
                                sSaveSql = sSaveSql & ", " & dPiceQty
                                If g_DBver >= "008" Then
                                    sSaveSql = sSaveSql & ", '" & Format(Now(), "yyyy-MM-dd") & "'"
                                End If
                                sSaveSql &= ")"
                            Else
                                '리턴일 경우 상계 순번 처리
                                If m_seq <> 0 Then
                                    ' A nonzero m_seq is reused directly as the seq value.
                                    Old_Seqno = m_seq
                                Else
                                    ' Otherwise seq is the trader's highest nonzero seq in sale.
                                    ' sSaveSql is borrowed for this query and reset before the
                                    ' insert is built.
                                    Try
                                        sSaveSql = ""
                                        sSaveSql &= "SELECT max(seq) as seq "
                                        sSaveSql &= " FROM sale "
                                        sSaveSql = sSaveSql & " WHERE ccode = '" & EscapeSqlText(txtCcode.Text) & "'"
                                        sSaveSql &= " AND seq <> 0 "

                                        GetSqlReader(sSaveSql, Dd)

                                        If Not Dd Is Nothing Then
                                            ' The loop keeps the last value read. MAX returns one
                                            ' row, and returns NULL when the trader has no
                                            ' matching rows, which Val turns into 0.
                                            While Dd.Read()
                                                Old_Seqno = Val(Dd("seq").ToString)
                                            End While

                                            ' With no earlier sequence the number starts at 1, so
                                            ' the seq written here is never 0.
                                            If Old_Seqno = 0 Then
                                                Old_Seqno = 1
                                            End If
                                        Else
                                            Old_Seqno = 1
                                        End If

                                    Catch exSql As Exception
                                        MessageBox.Show(exSql.Message)
                                        Exit Sub
                                    Finally
                                        ' On a query error the message is shown, and the save
                                        ' stops before the insert is built.
                                        If Not Dd Is Nothing Then Dd.Close()
                                    End Try
                                End If

                                ' Column and value lists grow under identical version tests in the
                                ' same order, so each optional column lines up with its value.
                                sSaveSql = ""
                                sSaveSql &= " INSERT INTO sale (scode, ccode, cname, pcode, pname, pnorm, qnt, price, amount, tax, dc, total, dealdate, dealtime, boxqnt, piceqnt, seq"
                                If g_DBver > "002" Then
                                    sSaveSql &= ", prnbigo"
                                End If
                                ' sale_dc is stored only for percentage discounts on schemas after
                                ' "003".
                                If g_DBver > "003" And SelectDCGubun_Opt <> 0 Then
                                    sSaveSql = sSaveSql & ", sale_dc"
                                End If
                                If g_DBver >= "008" Then
                                    sSaveSql &= ",createdate "
                                End If
                                sSaveSql &= ")"

                                sSaveSql &= " VALUES ("
                                sSaveSql = sSaveSql & " " & sscode
                                sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtCcode.Text) & "'"
                                sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtCName.Text) & "'"
                                sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtPCode.Text) & "'"
                                sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtPName.Text) & "'"
                                sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtPNorm.Text) & "'"
                                sSaveSql = sSaveSql & ", " & dQty
                                sSaveSql = sSaveSql & ", " & dPrice
                                sSaveSql = sSaveSql & ", " & dAMOUNT
                                sSaveSql = sSaveSql & ", " & dVat
                                sSaveSql = sSaveSql & ", " & dDc
                                sSaveSql = sSaveSql & ", " & dTOTAL
                                sSaveSql = sSaveSql & ", '" & Format(Now(), "yyyy-MM-dd") & "'"
                                sSaveSql = sSaveSql & ", '" & Format(Now(), "HHmm") & "'"
                                sSaveSql = sSaveSql & ", " & lBoxQty
                                sSaveSql = sSaveSql & ", " & dPiceQty
                                ' seq follows piceqnt in both lists.
                                sSaveSql = sSaveSql & ", " & Old_Seqno
                                If g_DBver > "002" Then
                                    ' The prnbigo note from CmbBigo is kept only for negative
                                    ' quantities; other sales store an empty string.
                                    If dQty < 0 Then
                                        sSaveSql = sSaveSql & ", '" & EscapeSqlText(CmbBigo.Text) & "'"
                                    Else
                                        sSaveSql = sSaveSql & ", ''"
                                    End If
                                End If
                                If g_DBver > "003" And SelectDCGubun_Opt <> 0 Then
                                    ' sale_dc holds the raw value typed in TxtDC, e.g. 5 for 5%,
                                    ' not the computed dDc.
                                    sSaveSql = sSaveSql & ", " & Val(TxtDC.Text.Replace(",", ""))
                                End If
                                If g_DBver >= "008" Then
                                    sSaveSql = sSaveSql & ", '" & Format(Now(), "yyyy-MM-dd") & "'"
                                End If
                                sSaveSql &= ")"

                            End If
                        Else
                            ' Merged sales recompute amount, tax and total on the combined
                            ' quantity, the same way the purchase merge does.
                            Call GetCalcVat(sCode, sPCode, dQty + m_OldQnt, dPrice, dAMOUNT, dVat)
                            dTOTAL = RoundArith(dAMOUNT + dVat - (dDc + m_OldDC), g_iWonDecNum)
                            sSaveSql = ""
                            sSaveSql &= "UPDATE sale SET "
                            sSaveSql = sSaveSql & "  scode = " & sscode
                            sSaveSql = sSaveSql & ",  ccode = '" & EscapeSqlText(txtCcode.Text) & "'"
                            sSaveSql = sSaveSql & ",  cname = '" & EscapeSqlText(txtCName.Text) & "'"
                            sSaveSql = sSaveSql & ",  pcode = '" & EscapeSqlText(txtPCode.Text) & "'"
                            sSaveSql = sSaveSql & ",  pname = '" & EscapeSqlText(txtPName.Text) & "'"
                            sSaveSql = sSaveSql & ",  pnorm = '" & EscapeSqlText(txtPNorm.Text) & "'"
                            sSaveSql = sSaveSql & ",  qnt = " & dQty + m_OldQnt
                            sSaveSql = sSaveSql & ",  price = " & dPrice
                            sSaveSql = sSaveSql & ",  amount = " & dAMOUNT
                            sSaveSql = sSaveSql & ",  tax = " & dVat
                            sSaveSql = sSaveSql & ",  dc = " & dDc + m_OldDC
                            sSaveSql = sSaveSql & ",  total = " & dTOTAL
                            sSaveSql = sSaveSql & ",  dealdate = '" & Format(Now(), "yyyy-MM-dd") & "'"
                            sSaveSql = sSaveSql & ",  dealtime = '" & Format(Now(), "HHmm") & "'"

                            sSaveSql = sSaveSql & ",  boxqnt = " & lBoxQty + m_OldBoxQnt
                            sSaveSql = sSaveSql & ",  piceqnt = " & dPiceQty + m_OldPiceQnt
                            sSaveSql = sSaveSql & " WHERE code = " & m_OldCode

                        End If
                        ' Sales reduce stock by this entry's dQty, so selling 3 lowers stock by 3,
                        ' and a negative dQty raises it.
                        Call UpdateCurnInvnQnt(txtPCode.Text, dQty * (-1), sscode)
                        '수불 즉시갱신
                    Else
                        ' Without merging, sale rows are inserted the same way as in the merging
                        ' path, including the seq lookup for newer schemas.
                        If g_DBver < "002" Then
                            sSaveSql &= " INSERT INTO sale (scode, ccode, cname, pcode, pname, pnorm, qnt, price, amount, tax, dc, total, dealdate, dealtime, boxqnt, piceqnt) "
                            sSaveSql &= " VALUES ("
                            sSaveSql = sSaveSql & " " & sscode
                            sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtCcode.Text) & "'"
                            sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtCName.Text) & "'"
                            sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtPCode.Text) & "'"
                            sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtPName.Text) & "'"
                            sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtPNorm.Text) & "'"
                            sSaveSql = sSaveSql & ", " & dQty
                            sSaveSql = sSaveSql & ", " & dPrice
                            sSaveSql = sSaveSql & ", " & dAMOUNT
                            sSaveSql = sSaveSql & ", " & dVat
                            sSaveSql = sSaveSql & ", " & dDc
                            sSaveSql = sSaveSql & ", " & dTOTAL
                            sSaveSql = sSaveSql & ", '" & Format(Now(), "yyyy-MM-dd") & "'"
                            sSaveSql = sSaveSql & ", '" & Format(Now(), "HHmm") & "'"
                            sSaveSql = sSaveSql & ", " & lBoxQty
                            sSaveSql = sSaveSql & ", " & dPiceQty
                            sSaveSql &= ")"
                        Else
                            '리턴일 경우 상계 순번 처리
                            If m_seq <> 0 Then
                                Old_Seqno = m_seq
                            Else
                                Try
                                    sSaveSql = ""
                                    sSaveSql &= "SELECT max(seq) as seq "
                                    sSaveSql &= " FROM sale "
                                    sSaveSql = sSaveSql & " WHERE ccode = '" & EscapeSqlText(txtCcode.Text) & "'"
                                    sSaveSql &= " AND seq <> 0 "

                                    GetSqlReader(sSaveSql, Dd)

                                    If Not Dd Is Nothing Then
                                        While Dd.Read()
                                            Old_Seqno = Val(Dd("seq").ToString)
                                        End While

                                        If Old_Seqno = 0 Then
                                            Old_Seqno = 1
                                        End If
                                    Else
                                        Old_Seqno = 1
                                    End If

                                Catch exSql As Exception
                                    MessageBox.Show(exSql.Message)
                                    Exit Sub
                                Finally
                                    If Not Dd Is Nothing Then Dd.Close()
                                End Try
                            End If


                            sSaveSql = ""
                            sSaveSql &= " INSERT INTO sale (scode, ccode, cname, pcode, pname, pnorm, qnt, price, amount, tax, dc, total, dealdate, dealtime, boxqnt, piceqnt, seq"
                            If g_DBver > "002" Then
                                sSaveSql &= ", prnbigo"
                            End If
                            If g_DBver > "003" And SelectDCGubun_Opt <> 0 Then
                                sSaveSql = sSaveSql & ", sale_dc"
                            End If
                            If g_DBver >= "008" Then
                                sSaveSql &= ",createdate "
                            End If
                            sSaveSql &= ")"
                            sSaveSql &= " VALUES ("
                            sSaveSql = sSaveSql & " " & sscode
                            sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtCcode.Text) & "'"
                            sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtCName.Text) & "'"
                            sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtPCode.Text) & "'"
                            sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtPName.Text) & "'"
                            sSaveSql = sSaveSql & ", '" & EscapeSqlText(txtPNorm.Text) & "'"
                            sSaveSql = sSaveSql & ", " & dQty
                            sSaveSql = sSaveSql & ", " & dPrice
                            sSaveSql = sSaveSql & ", " & dAMOUNT
                            sSaveSql = sSaveSql & ", " & dVat
                            sSaveSql = sSaveSql & ", " & dDc
                            sSaveSql = sSaveSql & ", " & dTOTAL
                            sSaveSql = sSaveSql & ", '" & Format(Now(), "yyyy-MM-dd") & "'"
                            sSaveSql = sSaveSql & ", '" & Format(Now(), "HHmm") & "'"
                            sSaveSql = sSaveSql & ", " & lBoxQty
                            sSaveSql = sSaveSql & ", " & dPiceQty
                            sSaveSql = sSaveSql & ", " & Old_Seqno
                            If g_DBver > "002" Then
                                If dQty < 0 Then
                                    sSaveSql = sSaveSql & ", '" & EscapeSqlText(CmbBigo.Text) & "'"
                                Else
                                    sSaveSql = sSaveSql & ", ''"
                                End If
                            End If
                            If g_DBver > "003" And SelectDCGubun_Opt <> 0 Then
                                sSaveSql = sSaveSql & ", " & Val(TxtDC.Text.Replace(",", ""))
                            End If
                            If g_DBver >= "008" Then
                                sSaveSql = sSaveSql & ", '" & Format(Now(), "yyyy-MM-dd") & "'"
                            End If
                            sSaveSql &= ")"

                        End If
                        ' Stock is reduced here as well, before the statement runs.
                        Call UpdateCurnInvnQnt(txtPCode.Text, dQty * (-1), sscode)
                    End If
                    'sale
            End Select

            ' The inventory update has already run by this point, so a failed statement reverses
            ' it here. On failure the input is kept, and the special price, trader refresh and
            ' clearing are all skipped.
            If Not SqlExecute(sSaveSql) Then
                ' Each reversal uses the opposite sign to that table's earlier update: buy
                ' subtracts dQty back and sale adds it back. order_m had no stock change, so it
                ' needs none.
                If m_sTblnm = "buy" Then Call UpdateCurnInvnQnt(txtPCode.Text, dQty * (-1), sscode)
                If m_sTblnm = "sale" Then Call UpdateCurnInvnQnt(txtPCode.Text, dQty, sscode)
                MessageBox.Show(g_sSaveErrorMsg)
                Exit Sub
            End If

            ' Special prices are updated only for sale and buy, and only when
            ' SelectSpePriceNow_Opt is "True". CDbl throws on a non-numeric price, which the outer
            ' Catch reports after the row is already saved.
            If SelectSpePriceNow_Opt = "True" Then
                If m_sTblnm = "sale" Or m_sTblnm = "buy" Then
                    Call IntSpecialPrice(sCode, sPCode, m_iPricenm, CDbl(DdPrice.Text.Replace(",", "")))
                End If
            End If

            ' These final steps run in order only after a successful write: trader refresh,
            ' MesaageSave, then clearing the entry fields.
            Call Refresh_Trader(txtCcode.Text)

            Call MesaageSave()

            Call Inputcleartext(False)

        Catch Ex As System.Exception
            ' An exception from anywhere above, including inside the called helpers, ends the save
            ' with only its message shown.
            MessageBox.Show(Ex.Message)
        End Try
    End Sub
End Class
