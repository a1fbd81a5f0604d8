Option Strict Off
Option Explicit On
Module ModSTM7100Prt
    'public declarations
    '-----------------------------------------------------------------------------
    'Printer general constants
    '-----------------------------------------------------------------------------
    Public Const PRINTER_OK As Integer = &H3E7
    Public Const PRINTER_ERROR As Integer = &H3E8

    Public Const PRINTER_ERROR_POWERON As Integer = &H3E9
    Public Const PRINTER_ERROR_POWEROFF As Integer = &H3EA

    Public Const PRINTER_ERROR_SERIAL_OPEN As Integer = &H3F2
    Public Const PRINTER_ERROR_SERIAL_CLOSE As Integer = &H3F3
    Public Const PRINTER_ERROR_SERIAL_CLEAR As Integer = &H3F4
    Public Const PRINTER_ERROR_SERIAL_DATA As Integer = &H3F5

    Public Const PRINTER_ERROR_FILE_SETTING As Integer = &H3F6

    Public Const PRINTER_ERROR_BARCODE As Integer = &H3F7

    Public Const PRINTER_ERROR_PAPER As Integer = &H3F9
    Public Const PRINTER_ERROR_OVERHEATED As Integer = &H3FA

    ''' <summary>
    ''' Font modes run from 2000 (&amp;H7D0) to 2008, and the two KS5601 modes jump to 2012 and
    ''' 2013. In each group the header constant equals its first member, so passing the header
    ''' selects that first option.
    ''' </summary>
    Public Const PRINTER_FONT As Integer = &H7D0
    Public Const PRINTER_FONT_NORMAL As Integer = &H7D0
    Public Const PRINTER_FONT_SMALL As Integer = &H7D1
    Public Const PRINTER_FONT_BOLD As Integer = &H7D2
    Public Const PRINTER_FONT_UNDERLINE As Integer = &H7D3
    Public Const PRINTER_FONT_DOUBLEWIDTH As Integer = &H7D4
    Public Const PRINTER_FONT_DOUBLEHEIGHT As Integer = &H7D5
    Public Const PRINTER_FONT_INVERT As Integer = &H7D6
    Public Const PRINTER_FONT_FLIP As Integer = &H7D7
    Public Const PRINTER_FONT_ROTATE As Integer = &H7D8
    Public Const PRINTER_FONT_KS5601_42 = &H7DC
    Public Const PRINTER_FONT_KS5601_32 = &H7DD

    ''' <summary>
    ''' The other groups sit on round decimal bases: underline 2050, align 2100, barcode 2200 (width
    ''' 2210, position 2220) and image 2300. Add new members inside their own block so they do not
    ''' collide with the next group.
    ''' </summary>
    Public Const PRINTER_UNDERLINE As Integer = &H802
    Public Const PRINTER_UNDERLINE_NONE As Integer = &H802
    Public Const PRINTER_UNDERLINE_NORMAL As Integer = &H803
    Public Const PRINTER_UNDERLINE_THICK As Integer = &H804

    Public Const PRINTER_ALIGN As Integer = &H834
    Public Const PRINTER_ALIGN_LEFT As Integer = &H834
    Public Const PRINTER_ALIGN_CENTER As Integer = &H835
    Public Const PRINTER_ALIGN_RIGHT As Integer = &H836


    Public Const PRINTER_BARCODE As Integer = &H898

    ''' <summary>
    ''' The W set numbers symbologies from &amp;H41 (65) and the S set below numbers them from 0, so
    ''' UPCA is 65 here and 0 there. The S set has no CODE93 or CODE128 entry, so never mix values
    ''' between the two sets.
    ''' </summary>
    Public Const PRINTER_BARCODE_W_UPCA As Integer = &H41
    Public Const PRINTER_BARCODE_W_UPCE As Integer = &H42
    Public Const PRINTER_BARCODE_W_JAN13 As Integer = &H43
    Public Const PRINTER_BARCODE_W_JAN8 As Integer = &H44
    Public Const PRINTER_BARCODE_W_CODE39 As Integer = &H45
    Public Const PRINTER_BARCODE_W_ITF As Integer = &H46
    Public Const PRINTER_BARCODE_W_CODEBAR As Integer = &H47
    Public Const PRINTER_BARCODE_W_CODE93 As Integer = &H48
    Public Const PRINTER_BARCODE_W_CODE128 As Integer = &H49

    Public Const PRINTER_BARCODE_S_UPCA As Integer = 0
    Public Const PRINTER_BARCODE_S_UPCE As Integer = 1
    Public Const PRINTER_BARCODE_S_JAN13 As Integer = 2
    Public Const PRINTER_BARCODE_S_JAN8 As Integer = 3
    Public Const PRINTER_BARCODE_S_CODE39 As Integer = 4
    Public Const PRINTER_BARCODE_S_ITF As Integer = 5
    Public Const PRINTER_BARCODE_S_CODEBAR As Integer = 6

    Public Const PRINTER_BARCODE_WIDTH As Integer = &H8A2
    Public Const PRINTER_BARCODE_WIDTH_THIN As Integer = &H8A2
    Public Const PRINTER_BARCODE_WIDTH_NORMAL As Integer = &H8A3
    Public Const PRINTER_BARCODE_WIDTH_THICK As Integer = &H8A4
    Public Const PRINTER_BARCODE_WIDTH_MORETHICK As Integer = &H8A5
    Public Const PRINTER_BARCODE_WIDTH_MOSTTHICK As Integer = &H8A6

    Public Const PRINTER_BARCODE_POSITION As Integer = &H8AC
    Public Const PRINTER_BARCODE_POSITION_NORMAL As Integer = &H8AC
    Public Const PRINTER_BARCODE_POSITION_ABOVE As Integer = &H8AD
    Public Const PRINTER_BARCODE_POSITION_BELOW As Integer = &H8AE
    Public Const PRINTER_BARCODE_POSITION_BOTH As Integer = &H8AF

    ''' <summary>
    ''' &amp;H100000 is 1,048,576 bytes, which is 1 MiB.
    ''' </summary>
    Public Const MAX_IMAGE_SIZE As Integer = &H100000

    Public Const PRINTER_IMAGE As Integer = &H8FC

    Public Const PRINTER_IMAGE_NORMAL As Integer = &H8FC
    Public Const PRINTER_IMAGE_DOUBLEWIDTH As Integer = &H8FD
    Public Const PRINTER_IMAGE_DOUBLEHEIGHT As Integer = &H8FE
    Public Const PRINTER_IMAGE_QUADRUPLE As Integer = &H8FF

    '-----------------------------------------------------------------------------
    'Printer Control function
    '-----------------------------------------------------------------------------
    Public Class PrinterControl

        '-----------------------------------------------------------------------------
        '| Printer Open,Close,Completed Polling Function
        '-----------------------------------------------------------------------------
        '-----------------------------------------------------------------------------
        '| RETURNS: PRINT_OK(1), PRINT_Not_OK(0)
        '| PRINTER_Open():	Printer Network Handle 을 Open 한다.
        '| PRINTER_close():	Printer Network Handle 을 Colse 한다.
        '| PRINTER_printerCompleted():	Printing 주기에 따라 Polling 해준다.
        '-----------------------------------------------------------------------------
        Public Declare Function PrinterOpen Lib "PRN_DLL.dll" () As Integer
        Public Declare Function PrinterClose Lib "PRN_DLL.dll" () As Integer
        Public Declare Function PrinterWaitComplete Lib "PRN_DLL.dll" () As Integer

        '-----------------------------------------------------------------------------
        '| BASIC FUNCTIONS
        '-----------------------------------------------------------------------------
        ' RETURNS: 0(failed), 1(successed)
        ' PRINTER_print(): 문자열 인쇄
        ' PRINTER_lineFeed(): 이송시키기(현재 Position에서 다음줄의 Position까지)
        ' PRINTER_tab(): 탭 방식으로 이송시키기
        '-----------------------------------------------------------------------------
        Public Declare Function PrinterPrint Lib "PRN_DLL.dll" (<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal strData As String) As Integer
        Public Declare Function PrinterLineFeed Lib "PRN_DLL.dll" (ByVal nNum As Integer) As Integer
        Public Declare Function PrinterTab Lib "PRN_DLL.dll" (ByVal nNum As Integer) As Integer

        '-----------------------------------------------------------------------------
        '| COMMON FONT FUNCTIONS
        '-----------------------------------------------------------------------------
        ' PRINTER_setFont(): Select to set font
        ' PRINTER_setFontSize(): Select to set width and height according to the given condition value
        ' PRINTER_setInvert(): Sets graphic on white background
        ' PRINTER_setFlip(): Set letters to print upside down by 180 degrees.
        '-----------------------------------------------------------------------------
        Public Declare Function PrinterSetFont Lib "PRN_DLL.dll" (ByVal nMode As Integer, ByVal nBold As Integer, ByVal nHeight As Integer, ByVal nWidth As Integer, ByVal nUnder As Integer) As Integer
        Public Declare Function PrinterSetFontSize Lib "PRN_DLL.dll" (ByVal nWidth As Integer, ByVal nHeight As Integer) As Integer
        Public Declare Function PrinterSetInvert Lib "PRN_DLL.dll" (ByVal nInvert As Integer) As Integer
        Public Declare Function PrinterSetFlip Lib "PRN_DLL.dll" (ByVal nFlip As Integer) As Integer
        Public Declare Function PrinterSetRotate Lib "PRN_DLL.dll" (ByVal nRotate As Integer) As Integer

        '-----------------------------------------------------------------------------
        '| TEXT DESIGN FUNCTIONS
        '-----------------------------------------------------------------------------
        ' RETURNS: 0(failed), 1(successed)
        ' PRINTER_setFont(): Configures the font as 0-SMALL LETTER, 1-SMALL BOLD LETTER, 2-LARGE LETTER, 3-LARGE BOLD LETTER.
        ' PRINTER_setUnderline(): Underline the letters to print
        ' PRINTER_setBold():	Makes the letters to print bolder in size
        ' PRINTER_setFontSize(): Select to set width and height according to the given condition value
        ' PRINTER_setInvert(): Sets graphic on white background
        ' PRINTER_setFlip(): Set letters to print upside down by 180 degrees.
        ' PRINTER_setAlign():	Sets the aligning style
        ' PRINTER_setSpacingLine(): 	Sets the line spacing for each printout in increments of 0.125mm / 0.5mm
        '-----------------------------------------------------------------------------
        Public Declare Function PrinterSetUnderLine Lib "PRN_DLL.dll" (ByVal nUnder As Integer) As Integer
        Public Declare Function PrinterSetBold Lib "PRN_DLL.dll" (ByVal nBold As Integer) As Integer
        Public Declare Function PrinterSetAlign Lib "PRN_DLL.dll" (ByVal nMode As Integer) As Integer
        ''' <summary>
        ''' The header gives spacing in 0.125mm or 0.5mm steps, so nLineNumber is a step count, not
        ''' millimetres: 8 steps of 0.125mm make 1mm.
        ''' </summary>
        Public Declare Function PrinterSetSpacingLine Lib "PRN_DLL.dll" (ByVal nLineNumber As Integer) As Integer

        '-----------------------------------------------------------------------------
        '| BARCODE FUNCTIONS
        '-----------------------------------------------------------------------------
        ' RETURNS: 0(PRINTER_ERROR_BARCODE), 1(PRINTER_OK)
        ' PRINTER_setBarcodeText(): Select whether to print barcode information below the barcode
        ' PRINTER_setBarCodeHeight(): Specify the height of the barcode
        ' PRINTER_setBarCodeWidth(): Specify the width of the barcode
        ' PRINTER_setLeftMargin():	Specifies the left margin for the barcode
        ' PRINTER_barCodeW(): With the given barcode system number and data, print it in the wide format
        ' PRINTER_barCodeS(): Print the selected barcode in single format
        '-----------------------------------------------------------------------------
        Public Declare Function PrinterSetBarcodeText Lib "PRN_DLL.dll" (ByVal nVal As Integer) As Integer
        Public Declare Function PrinterSetBarCodeHeight Lib "PRN_DLL.dll" (ByVal nHeight As Integer) As Integer
        Public Declare Function PrinterSetBarCodeWidth Lib "PRN_DLL.dll" (ByVal nWidth As Integer) As Integer
        Public Declare Function PrinterSetLeftMargin Lib "PRN_DLL.dll" (ByVal nVal As Integer) As Integer
        Public Declare Function PrinterBarcodeW Lib "PRN_DLL.dll" (ByVal nSystem As Integer, ByVal nData As Integer, ByVal pszBarcode As String) As Integer
        Public Declare Function PrinterBarcodeS Lib "PRN_DLL.dll" (ByVal nSystem As Integer, ByVal pszBarcode As String) As Integer

        '-----------------------------------------------------------------------------
        '| IMAGE FUNCTIONS
        '-----------------------------------------------------------------------------
        ' RETURNS: 0(PRINTER_ERROR_FILE_SETTING), 1(PRINTER_OK)
        ' PRINTER_closeImageFile(): Unload the image file
        ' PRINTER_loadImageFile(): Load image file
        ' PRINTER_image(): Print a loaded image file
        '-----------------------------------------------------------------------------
        Public Declare Function PrinterCloseImageFile Lib "PRN_DLL.dll" () As Integer
        Public Declare Function PrinterLoadImageFile Lib "PRN_DLL.dll" (ByVal pszFile As String) As Integer
        Public Declare Function PrinterImage Lib "PRN_DLL.dll" (ByVal nMode As Integer) As Integer

        '-----------------------------------------------------------------------------
        '| MARK
        '-----------------------------------------------------------------------------
        ' RETURNS: 0(failed), 1(successed)'
        ' PRINTER_setBlackMark():	Clear : after printing, 흑색 표식을 검색하여 인식후 커팅한다.
        ' PRINTER_skip_mark():	Skip : 흑색 표식을 검색 하지 않고, 지정된 길이만큼 이송후 커팅.
        '-----------------------------------------------------------------------------
        Public Declare Function PrinterSetBlackMark Lib "PRN_DLL.dll" (ByVal nMode As Integer) As Integer
        Public Declare Function PrinterSkipMark Lib "PRN_DLL.dll" (ByVal nFeed As Integer) As Integer

        '-----------------------------------------------------------------------------
        '| LANGUAGE
        '-----------------------------------------------------------------------------
        ' RETURNS: 2-FONT_ENG, 3-FONT_RUS, 4-FONT_THAI
        ' PRINTER_setFontLang(): Set the language for printing
        '-----------------------------------------------------------------------------
        Public Declare Function PrinterSetFontLang Lib "PRN_DLL.dll" (ByVal nMode As Integer) As Integer
    End Class

End Module
