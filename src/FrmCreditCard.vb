Public Class FrmCreditCard
    '신용카드: 카드를 읽어 카드번호와 유효기간을 보인다.
    ' AT970 은 FrmMain2.GetMSRData 가, STM 리더는 STMMsgWindow 가 읽은 트랙을 넘긴다.

    Public g_sCardNum As String
    Public g_sCardNum2 As String
    Public g_sTermAll As String   ' 트랙2 의 "=" 뒤 전부
    Public g_sTerm As String      ' 유효기간 YYMM

    Private m_Msr As STMMsgWindow

    Private Sub FrmCreditCard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PnlMain.Location = New Point(g_iOSX, g_iOSY)
        FormInit(Me)
        Cursor.Current = Cursors.Default
    End Sub

    ' 기본 인스턴스가 ShowDialog 로 다시 열릴 때마다 리더를 열고, 닫힐 때 닫는다.
    Private Sub FrmCreditCard_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Me.Visible And m_Msr Is Nothing Then
            TxtCardNum.Text = "" : TxtTerm.Text = ""
            m_Msr = New STMMsgWindow(Me)
            m_Msr.MsrOpen()
        End If
    End Sub

    Private Sub FrmCreditCard_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        m_Msr.MsrClose()
        m_Msr = Nothing
    End Sub

    Public Sub SetText(ByVal sCardNum As String)
        TxtCardNum.Text = sCardNum
        TxtTerm.Text = g_sTerm
    End Sub

    ' 카드번호와 유효기간은 트랙2 만 쓴다 (GetMSRData 와 같이).
    Public Sub GetFirstTrack()
    End Sub

    Public Sub GetSecondTrack()
        Dim sb As New System.Text.StringBuilder(256)
        modSTMCardReader.CardReadString(modSTMCardReader.GET_TRK2, sb, 256)
        Dim SzStr As String = Trim(sb.ToString)

        If Len(SzStr) < 16 Or InStr(SzStr, "=") = 0 Then
            MessageBox.Show("신용카드가 정상적으로 읽히지 않았습니다. 다시한번 읽혀주세요")
            Exit Sub
        End If
        Dim SzSeparate() As String = Split(SzStr, "=")
        g_sCardNum2 = SzSeparate(0)
        g_sCardNum = SzSeparate(0)
        g_sTermAll = SzSeparate(1)
        g_sTerm = Strings.Left(g_sTermAll, 4)
        SetText(g_sCardNum)
    End Sub

    Public Sub GetThirdTrack()
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Me.Close()
    End Sub
End Class
