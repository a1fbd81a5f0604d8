' Wraps a display/value pair, and runs a message-only window that receives card reader messages
' and forwards each track message to the card form that created it. Each constructor stores just
' one form, and WndProc checks both fields, so only that form's GetFirstTrack, GetSecondTrack or
' GetThirdTrack method runs. The reader can only post messages to this window after MsrOpen hands
' it the window handle.
Imports System.text
Public Class GubunState
    Private mydisplay As String
    Private myvalue As String
    Public Sub New(ByVal strdisplay As String, ByVal strvalue As String)
        mydisplay = strdisplay
        myvalue = strvalue
    End Sub

    Public ReadOnly Property displayname() As String
        Get
            Return mydisplay
        End Get
    End Property

    Public ReadOnly Property valuename() As String
        Get
            Return myvalue
        End Get
    End Property

    Public Overrides Function ToString() As String
        ' For display "A" and value "1", this returns "A - 1".
        Return mydisplay + " - " + myvalue

    End Function

End Class
''-----------------------------------------------------------------------------
''                          STMMsgWindow
''-----------------------------------------------------------------------------
Public Class STMMsgWindow
    Inherits Microsoft.WindowsCE.Forms.MessageWindow

    Dim _scanclass As FrmCreditCard = Nothing
    Dim _scanclassTest As FrmCardReadingTest = Nothing
    ''' <summary>
    ''' The ByRef form reference is copied into a field, so later changes to the caller's variable
    ''' do not affect which form receives track calls.
    ''' </summary>
    Public Sub New(ByRef scannerClass As FrmCreditCard)
        _scanclass = scannerClass
    End Sub
    Public Sub New(ByRef scannerClass As FrmCardReadingTest)
        _scanclassTest = scannerClass
    End Sub
    ''' <summary>
    ''' Call before swiping, since the window's handle is how the reader module addresses track
    ''' messages.
    ''' </summary>
    Public Sub MsrOpen()
        'Card Open
        Call modSTMCardReader.CardOpen(Me.Hwnd)
    End Sub
    Public Sub MsrClose()
        Call modSTMCardReader.CardClose()
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Microsoft.WindowsCE.Forms.Message)
        Dim str1 As New StringBuilder(256)
        Const WM_MSR_DATAEVENT = &H84D
        Const WM_MSR_TRACKDATA1 = &H852
        Const WM_MSR_TRACKDATA2 = &H84F
        Const WM_MSR_TRACKDATA3 = &H850

        Select Case (m.Msg)

            ' VB Case blocks do not fall through, so a data event does nothing here rather than
            ' running the track 1 branch.
            Case WM_MSR_DATAEVENT
            Case WM_MSR_TRACKDATA1
                If _scanclass IsNot Nothing Then
                    _scanclass.GetFirstTrack()
                End If
                If _scanclassTest IsNot Nothing Then
                    _scanclassTest.GetFirstTrack()
                End If

            Case WM_MSR_TRACKDATA2
                If _scanclass IsNot Nothing Then
                    _scanclass.GetSecondTrack()
                End If
                If _scanclassTest IsNot Nothing Then
                    _scanclassTest.GetSecondTrack()
                End If
            Case WM_MSR_TRACKDATA3
                If _scanclass IsNot Nothing Then
                    _scanclass.GetThirdTrack()
                End If
                If _scanclassTest IsNot Nothing Then
                    _scanclassTest.GetThirdTrack()
                End If
        End Select


        ' Every message, handled or not, still reaches the base window procedure.
        MyBase.WndProc(m)

    End Sub

End Class
