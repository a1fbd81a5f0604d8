' Handles the quantity plus and minus buttons, fills the customer balance boxes from the customer
' and sale tables plus the trade grid, and sends a receipt to one of many printer routines.
' Calc_Money2 reads the customer's stored balances, the last grid row's total and the sum of
' earlier sales (seq below m_seq), then combines them with the buy and sale amounts from
' NowInputPriceSeq and NowInputPriceSeqNow. Print_Start picks a printer routine from the "Printer"
' option and calls it once per copy in PrintPageNum_Opt.
Option Strict Off
Option Explicit On

Imports System.Data.SqlServerCe
Imports Bluebird.BIP.Printer
Imports M3PosDllNet
Imports System.IO.Ports

Partial Public Class FrmEntry
    Inherits System.Windows.Forms.Form

#Region "그리드 변수"
    'DataGrid Col

#End Region

#Region "수량증가/감소"
    Private Sub BtnPlus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnPlus.Click
        Try
            ' Val reads the leading number after commas are removed, so "1,234" becomes 1235 and
            ' non-numeric text such as "abc" counts as 0 and becomes 1.
            Me.txtQty.Text = Val(Me.txtQty.Text.Replace(",", "")) + 1
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub BtnMinus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnMinus.Click
        ' No lower bound is applied, so "0" becomes "-1".
        Me.txtQty.Text = Val(Me.txtQty.Text.Replace(",", "")) - 1
    End Sub
    Private Sub BtnTxtClear52_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.txtPName.Text = ""
    End Sub

#End Region

#Region "거래처/매출 합계"

    ''' <summary>
    ''' Leaves the four total boxes blank and stops early with a message when the customer code
    ''' matches no row.
    ''' </summary>
    Private Sub Calc_Money2()
        Dim Today_Sale As Double
        Dim Buy As Double
        Dim Sale As Double
        Dim Sum As Double

        Dim TodayBaln As Double
        Dim BfBaln As Double

        Dim _Printer As New Bluebird.BIP.Printer.Printer()
        Dim Cname As String
        Dim Ceo As String
        Dim Addr1 As String
        Dim Addr2 As String
        Dim Telno As String
        Dim reader As SqlCeDataReader = Nothing
        Dim SqlTxt As String

        Dim Kind As String = ""

        Dim ReadCOM As Byte()
        ReadCOM = New Byte(2) {}

        Dim SearchConnName As String = ""
        Try
            ' Clearing first means an early exit or exception leaves empty boxes instead of
            ' figures from the previous customer.
            Me.txtTotalm.Text = ""
            Me.txtOldM.Text = ""
            Me.txtTodayM.Text = ""
            Me.txtNowM.Text = ""

            SqlTxt = ""

            ''거래처 기본 정보
            SqlTxt = ""
            SqlTxt = SqlTxt & "SELECT compname, ceoname, addr1, addr2, telno1, curn_baln_buy, curn_baln_sale "
            SqlTxt = SqlTxt & " FROM customer "
            ' Doubling single quotes keeps a code that contains an apostrophe inside the SQL
            ' string literal.
            SqlTxt = SqlTxt & " WHERE code= '" & txtCcode.Text.Replace("'", "''") & "'"

            GetSqlReader(SqlTxt, reader)
            If reader IsNot Nothing Then
                Try
                    If Not reader.Read() Then
                        MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                        Exit Sub
                    End If
                    Cname = CStr(reader("compname"))
                    Ceo = CStr(reader("ceoname"))
                    Addr1 = reader("addr1").ToString
                    Addr2 = reader("addr2").ToString
                    Telno = reader("telno1").ToString
                    ' The previous balance is the stored sale balance minus the stored buy
                    ' balance, rounded to g_iWonDecNum decimals; sale 50000 and buy 20000 give
                    ' 30000.
                    BfBaln = RoundArith(Val(reader("curn_baln_sale")) - Val(reader("curn_baln_buy")), g_iWonDecNum)
                Finally
                    reader.Close()
                End Try
            Else
                MessageBox.Show("로드할 데이터가 존재 하지 않습니다.")
                Exit Sub
            End If
            Today_Sale = 0
            Sum = 0
            ' Takes the current total from column 9 of the last grid row (index m_RowCount - 1);
            ' an out-of-range index raises an exception that the outer Catch shows.
            Sum = RoundArith(Val(Replace(DGTrade.Item(m_RowCount - 1, 9), ",", "")), g_iWonDecNum)

            Try
                SqlTxt = ""
                SqlTxt = SqlTxt & "SELECT sum(total) as total "
                SqlTxt = SqlTxt & " FROM sale "
                SqlTxt = SqlTxt & " WHERE ccode = '" & Me.txtCcode.Text.Replace("'", "''") & "'"
                ' m_seq is inserted unquoted, so it must be numeric text; only rows before the
                ' current sequence are summed.
                SqlTxt = SqlTxt & " AND seq < " & m_seq

                GetSqlReader(SqlTxt, reader)
                If reader IsNot Nothing Then
                    ' SUM returns a single row; when no sales match it is NULL, whose ToString is
                    ' empty, and Val of empty text gives 0.
                    While reader.Read
                        TodayBaln = Val(reader("total").ToString)
                    End While
                Else
                    TodayBaln = 0
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                reader.Close()
            End Try
            Dim NewMoney As Double
            Dim Return_Total As Double
            NewMoney = 0 : Return_Total = 0
            Buy = RoundArith(NowInputPriceSeq(txtCcode.Text, m_seq, NewMoney, Return_Total), g_iWonDecNum)
            Sale = RoundArith(NowInputPriceSeqNow(txtCcode.Text, m_seq, NewMoney, Return_Total), g_iWonDecNum)

            Dim dblTodaySale2 As Double

            ' Worked example: Sum 10000, BfBaln 30000, Sale 10000 gives dblTodaySale2 = 30000.
            dblTodaySale2 = RoundArith(Sum + BfBaln - Sale, g_iWonDecNum)

            Me.txtTotalm.Text = Format(RoundArith((Sum), g_iWonDecNum), "#,##0.###")
            Me.txtTodayM.Text = Format(RoundArith((Sale), g_iWonDecNum), "#,##0.###")
            ' Algebraically this is BfBaln + TodayBaln - Buy; with TodayBaln 5000 and Buy 2000 it
            ' shows 33000.
            Me.txtOldM.Text = Format(RoundArith((dblTodaySale2 - Sum + Sale + TodayBaln - Buy), g_iWonDecNum), "#,##0.###")
            ' Equals Sum + BfBaln - Sale + TodayBaln - Buy; the example above gives 30000 + 5000 -
            ' 2000 = 33000. The format shows thousands separators and up to three decimals.
            Me.txtNowM.Text = Format(RoundArith((dblTodaySale2 + TodayBaln - Buy), g_iWonDecNum), "#,##0.###")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#End Region

#Region "인쇄"
    Private Sub btnCclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCclose.Click
        Me.pnlCustomer.Visible = False
        Me.txtCName.Focus()
    End Sub

    Private Sub btnPrints_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrints.Click
        Call Print_Start()
        ' The preview panel is hidden only after every copy has been sent.
        Me.pnlPreveiw.Visible = False
    End Sub

    Private Sub Print_Start()
        Dim IDX As Integer = 1
        Dim Index2 As Integer = 0
        ' The option value is read as text and turned into a number by Val, so non-numeric text
        ' selects index 0.
        Dim PrinterValue As String = GetOptionValue("Printer", 0)

        Index2 = CInt(Val(PrinterValue))

        '프린터 프로그램 선택(블루버드 1200/ 우심1000 선택)
        IDX = CInt(Val(PrintPageNum_Opt))
        ' Indexes 0 and 1 call the same routine, as do 12 and 19, and 13 and 18; index 4 has an
        ' empty branch and any value above 23 matches nothing, so both print nothing.
        If Index2 = 0 Then
            ' The loop limit is evaluated once before IDX is reused as the counter, so a count of
            ' 2 prints twice and 0 or less prints nothing.
            For IDX = 1 To IDX
                ''블루버드 임반 -- SM-T30
                Blue_Print1300()
            Next

        ElseIf Index2 = 1 Then
            For IDX = 1 To IDX
                ''블루버드 임반 -- SM-T300 / SM-T400
                Blue_Print1300()
            Next
        ElseIf Index2 = 2 Then
            For IDX = 1 To IDX
                Woosim_Print()
            Next
        ElseIf Index2 = 3 Then  ''BP45 작은 글자
            ' Index 3 uses the large-layout routine, while indexes 6, 7 and 9 use its DC, second
            ' and box variants.
            For IDX = 1 To IDX
                Blue_Print1300_Big()
            Next
        ElseIf Index2 = 4 Then '' BA005
        ElseIf Index2 = 5 Then '' STMI7100
            For IDX = 1 To IDX
                STM7100_Print()
            Next
        ElseIf Index2 = 6 Then  ''BP45 작은 글자
            For IDX = 1 To IDX
                Blue_Print1300_Big_DC()
            Next
        ElseIf Index2 = 7 Then  ''BP45 작은 글자
            For IDX = 1 To IDX
                Blue_Print1300_Big2()
            Next
        ElseIf Index2 = 8 Then  ''SR-200P 작은 글자
            For IDX = 1 To IDX
                Woosim_PrintBig()
            Next
        ElseIf Index2 = 9 Then  ''BP45 작은 글자
            For IDX = 1 To IDX
                Blue_Print1300_Big_Box()
            Next
        ElseIf Index2 = 10 Then
            For IDX = 1 To IDX
                AT970_Print_Basic()
            Next
        ElseIf Index2 = 11 Then
            For IDX = 1 To IDX
                AT970_Print_Another()
            Next
        ElseIf Index2 = 12 Then
            For IDX = 1 To IDX
                STM7100_Print_Basic()
            Next
        ElseIf Index2 = 13 Then
            For IDX = 1 To IDX
                STM7100_Print_Another()
            Next
        ElseIf Index2 = 14 Then
            For IDX = 1 To IDX
                BIP1300_JUMUN01()
            Next
        ElseIf Index2 = 15 Then
            For IDX = 1 To IDX
                BIP1300_JUMUN02()
            Next
        ElseIf Index2 = 16 Then
            For IDX = 1 To IDX
                MC8800p_Print_Basic()
            Next
        ElseIf Index2 = 17 Then
            For IDX = 1 To IDX
                MC8800p_Print_Another()
            Next
        ElseIf Index2 = 18 Then
            For IDX = 1 To IDX
                STM7100_Print_Another()
            Next
        ElseIf Index2 = 19 Then
            For IDX = 1 To IDX
                STM7100_Print_Basic()
            Next
        ElseIf Index2 = 20 Then
            For IDX = 1 To IDX
                ' Indexes 20 to 23 use the Prt_STM routines rather than the Blue, Woosim, AT970 or
                ' MC8800p ones.
                Prt_STM_Series()
            Next
        ElseIf Index2 = 21 Then
            For IDX = 1 To IDX
                Prt_STM7700_Big()
            Next
        ElseIf Index2 = 22 Then
            For IDX = 1 To IDX
                Prt_STM7700_Box()
            Next
        ElseIf Index2 = 23 Then
            For IDX = 1 To IDX
                Prt_STM7700_2Line()
            Next
        End If
    End Sub
#End Region


End Class
