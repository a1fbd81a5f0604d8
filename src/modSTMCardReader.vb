''' <summary>
''' Constants and native entry points for a magnetic card reader used through MSR_DLL.dll. A window
''' handle goes to CardOpen or CardSetHwnd, and the WM_ values are message numbers above WM_USER
''' that such a window can match. Track data is read by selector through CardRead, CardReadString or
''' MSRMW_GetData, and the class holds no state of its own.
''' </summary>
Public Class modSTMCardReader
    ''' <summary>
    ''' The selectors do not match the track numbers: track 1 is selected with 4, and 1 is GET_ALL.
    ''' </summary>
    Public Const GET_TRK1 As Integer = 4
    Public Const GET_TRK2 As Integer = 2
    Public Const GET_TRK3 As Integer = 3
    Public Const GET_ALL As Integer = 1

    Private Const CARDREADER_DRIVER_VERSION As Integer = &H65

    Private Const CARDREADER_OK As Integer = &H7D0

    Private Const CARDREADER_ERROR_POWERON As Integer = &H7D1
    Private Const CARDREADER_ERROR_POWEROFF As Integer = &H7D2

    Private Const CARDREADER_ERROR_SERIAL_OPEN As Integer = &H7DA
    Private Const CARDREADER_ERROR_SERIAL_CLOSE As Integer = &H7DB
    Private Const CARDREADER_ERROR_SERIAL_CLEAR As Integer = &H7DC
    Private Const CARDREADER_ERROR_SERIAL_DATA As Integer = &H7DD

    Private Const CARDREADER_ERROR_FILE_SETTING As Integer = &H7DE
    Private Const CARDREADER_ERROR_ALREADY_USED As Integer = &H7DF

    '메세지 디파인
    Public Const WM_USER As Integer = &H400&

    ''' <summary>
    ''' WM_USER is 0x400, so this is 0x84D (2125). The track messages below are 2127 and 2128 for
    ''' tracks 2 and 3, 2130 for track 1, and 2129 for a read error.
    ''' </summary>
    Public Const WM_COMM_RXCHAR_MESSAGE As Integer = WM_USER + &H44D&   ' A message was received
    Public Const WM_COMM_RXCHAR_COMPLETE As Integer = WM_USER + &H44E&   ' A message was received

    Public Const WM_CARD_TRACK_1_RECEIVE As Integer = WM_USER + 1106&

    Public Const WM_CARD_TRACK_2_RECEIVE As Integer = WM_USER + 1103&
    Public Const WM_CARD_TRACK_3_RECEIVE As Integer = WM_USER + 1104&

    Public Const WM_CARD_ERROR_READ As Integer = WM_USER + 1105&


    Public Declare Function CardOpen Lib "MSR_DLL.dll" (ByVal HWND As IntPtr) As Integer
    Public Declare Function CardClose Lib "MSR_DLL.dll" Alias "CardClose" () As Integer

    Public Declare Function CardRead Lib "MSR_DLL.dll" (ByVal CardType As Integer, ByVal a_pData As String, ByVal length As Integer) As Integer
    ''' <summary>
    ''' The StringBuilder is the buffer the native call can fill, so give it a capacity of at least
    ''' length.
    ''' </summary>
    Public Declare Function CardReadString Lib "MSR_DLL.dll" (ByVal CardType As Integer, ByVal a_tData As System.Text.StringBuilder, ByVal length As Integer) As Integer
    Public Declare Function CardReadVB Lib "MSR_DLL.dll" (ByVal CardType As Integer) As Integer

    Public Declare Function CardRemoveTrkData Lib "MSR_DLL.dll" Alias "CardRemoveTrkData" () As Integer

    Public Declare Function CardSetBeep Lib "MSR_DLL.dll" Alias "CardSetBeep" (ByVal bBeep As Boolean) As Integer
    Public Declare Function CardDataReady Lib "MSR_DLL.dll" Alias "CardDataReady" () As Integer
    Public Declare Function MSRMW_GetData Lib "MSR_DLL.dll" (ByVal wchTrack1 As String, ByVal wchTrack2 As String, ByVal wchTrack3 As String) As Integer

    Public Declare Function CardTrackOnOff Lib "MSR_DLL.dll" (ByVal bTrackOn1 As Boolean, ByVal bTrackOn2 As Boolean, ByVal bTrackOn3 As Boolean) As Integer

    ''' <summary>
    ''' Takes the handle as a 32-bit Integer, unlike the IntPtr that CardOpen takes, so a window's
    ''' Handle must be converted first.
    ''' </summary>
    Public Declare Function CardSetHwnd Lib "MSR_DLL.dll" ( _
        ByVal HWND As Integer) As Integer
End Class
