''' <summary>
''' Opens an STM magnetic card reader when the form loads and closes it when the form closes. The
''' form itself is handed to STMMsgWindow, and each public Get…Track method reads one track through
''' ReadTrack into its own text box.
''' </summary>
Public Class FrmCardReadingTest
    'Card Reading Test: STM 카드리더로 읽은 세 트랙을 보인다.

    Private m_Msr As STMMsgWindow

    Private Sub FrmCardReadingTest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PnlMain.Location = New Point(g_iOSX, g_iOSY)
        FormInit(Me)
        m_Msr = New STMMsgWindow(Me)
        m_Msr.MsrOpen()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub FrmCardReadingTest_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        m_Msr.MsrClose()
    End Sub

    Private Function ReadTrack(ByVal nTrack As Integer) As String
        ' The same 256 is given as the builder's capacity and as the length argument to
        ' CardReadString, so the two values must change together.
        Dim sb As New System.Text.StringBuilder(256)
        modSTMCardReader.CardReadString(nTrack, sb, 256)
        Return sb.ToString
    End Function

    Public Sub GetFirstTrack()
        TxtTrack1.Text = ReadTrack(modSTMCardReader.GET_TRK1)
    End Sub

    Public Sub GetSecondTrack()
        TxtTrack2.Text = ReadTrack(modSTMCardReader.GET_TRK2)
    End Sub

    Public Sub GetThirdTrack()
        TxtTrack3.Text = ReadTrack(modSTMCardReader.GET_TRK3)
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Me.Close()
    End Sub
End Class
