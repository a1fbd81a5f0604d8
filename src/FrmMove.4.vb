' Prints a stock-movement slip for the rows checked in the DGMove grid, with one routine for each
' receipt-printer driver: dllPrinter, PrinterControl, the print object and a Bluebird BIP printer.
' Every routine follows the same order. It scans the grid for rows whose column 0 holds "√" and
' stops with a message if there are none. It then prints a header with warehouses, date and user,
' one line per checked row with box and piece quantities, a totals line, the item count and
' trailing blank lines. The routines share the form's m_RowCount, DGMove, g_sUsernm and the
' OPT_PrtBold and OPT_PrtBlank options; line layouts are 42 columns for the first two printers and
' 32 for the last two.
Partial Public Class FrmMove
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Drives dllPrinter. Each line is queued with Save_Spool_Printer and sent at once with
    ''' Print_Spool_Printer(True), so lines already sent stay on paper if a later step throws. Any
    ''' exception is shown in a message box and the slip stops there.
    ''' </summary>
    Private Sub PrintMove_MC8800p()
        Dim strName, strCode, strStd As String
        Dim Zbuy As Double
        Dim ZBuyTotal As Double
        Dim i As Long

        Dim strHuMu As String
        Dim strHuMu1 As String
        Dim strGubun As String
        strStd = ""
        strGubun = ""
        strHuMu = ""
        Try
            Dim strNM3, strZG As String
            Dim intcnt As Integer 'SelectItem count
            Dim strPrintDate As String
            Dim boPrtBold As Boolean

            ZBuyTotal = 0
            Zbuy = 0
            i = 0

            intcnt = 0
            ' First pass over every row counts the checked ones and copies columns 5, 6 and 7
            ' (outgoing warehouse, incoming warehouse, processing date) for the header. Each
            ' checked row overwrites them, so with several rows selected the header shows the
            ' values of the last checked row.
            For i = 0 To m_RowCount - 1
                'Item 선택
                If Me.DGMove.Item(i, 0) = "√" Then
                    intcnt = intcnt + 1
                    '발행일취득..
                    strGubun = Me.DGMove.Item(i, 5)
                    strStd = Me.DGMove.Item(i, 6)
                    strHuMu = Me.DGMove.Item(i, 7)
                End If
            Next

            ' With no checked rows, including an empty grid where m_RowCount is 0, nothing is sent
            ' to the printer.
            If intcnt = 0 Then
                MessageBox.Show("출력 할 내역을 선택 하세요.")
                Exit Sub
            End If

            ' OPT_PrtBold is compared as the exact text "True"; any other text, including "true"
            ' in lower case, prints at normal weight.
            If OPT_PrtBold = "True" Then
                boPrtBold = True
            Else
                boPrtBold = False
            End If

            ' Justification 1 is used only for the title and the two section headings, and 0 for
            ' every other line.
            dllPrinter.SetJustification_Printer(1)
            ' String.Format receives text with no placeholders, so its second argument is ignored
            ' and the string passes through unchanged. The value that differs per line is the
            ' second argument of Save_Spool_Printer: 3 for the title, 2 for section headings and 0
            ' elsewhere.
            dllPrinter.Save_Spool_Printer(String.Format("재고이동내역" & vbCrLf, 3), 3, boPrtBold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0, boPrtBold)
            dllPrinter.Print_Spool_Printer(True)


            dllPrinter.SetJustification_Printer(0)
            ' The print time is the current clock in 24-hour yyyy-MM-dd HH:mm form, separate from
            ' the processing date taken from the grid below.
            strNM3 = Format(Now(), "yyyy-MM-dd HH:mm")
            dllPrinter.Save_Spool_Printer("발행  일시: " & strNM3 & vbCrLf, 0, boPrtBold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, boPrtBold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(1)
            dllPrinter.Save_Spool_Printer(String.Format("정   보" & vbCrLf, 2), 2, boPrtBold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, boPrtBold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer("출고창고: " & strGubun & vbCrLf, 0, boPrtBold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer("입고창고: " & strStd & vbCrLf, 0, boPrtBold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer("처리일자:  " & strHuMu & vbCrLf, 0, boPrtBold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer("처 리 자:  " & g_sUsernm & vbCrLf, 0, boPrtBold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, boPrtBold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(1)
            dllPrinter.Save_Spool_Printer(String.Format("내   역" & vbCrLf, 2), 2, boPrtBold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, boPrtBold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            ' The column header matches the 42-character item rows: 28 characters of name, then 7
            ' for boxes and 7 for loose pieces.
            dllPrinter.Save_Spool_Printer(String.Format(" 상품명                    박스     낱개  " & vbCrLf, 0), 0, boPrtBold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, boPrtBold)
            dllPrinter.Print_Spool_Printer(True)

            ' Second pass prints one line per checked row. Column 1 is the product name, column 2
            ' the box quantity and column 3 the piece quantity, whatever the variable names
            ' strCode and strZG suggest.
            For i = 0 To m_RowCount - 1
                If Me.DGMove.Item(i, 0) = "√" Then
                    strName = Me.DGMove.Item(i, 1).ToString
                    strCode = Me.DGMove.Item(i, 2).ToString
                    strZG = Me.DGMove.Item(i, 3).ToString

                    dllPrinter.SetJustification_Printer(0)
                    ' Each quantity goes through Val and the #,##0.### pattern, then is
                    ' right-aligned in 7 characters. For example, "1200" becomes "1,200" and then
                    ' "  1,200", while "2.5" stays "2.5". PadLeft never shortens text, so a wider
                    ' number pushes the line past 42 columns.
                    dllPrinter.Save_Spool_Printer(HLeft(strName, 28, False) & Format(Val(strCode), "#,##0.###").PadLeft(7) & Format(Val(strZG), "#,##0.###").PadLeft(7) & vbCrLf, 0, boPrtBold)
                    dllPrinter.Print_Spool_Printer(True)

                    ' ZBuyTotal sums the piece column and Zbuy the box column, matching the order
                    ' they take on the totals line.
                    ZBuyTotal = ZBuyTotal + Val(strZG)
                    Zbuy = Zbuy + Val(strCode)

                End If
            Next

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("------------------------------------------" & vbCrLf, 0), 0, boPrtBold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            ' The leading space plus 27 characters of label gives the same 28-character field as
            ' the item names, so the two totals sit under the box and piece columns.
            dllPrinter.Save_Spool_Printer(" " & _
                             HLeft("합계", 27, False) & _
                             Format(Zbuy, "#,##0.###").PadLeft(7) & Format(Val(ZBuyTotal), "#,##0.###").PadLeft(7) & vbCrLf, 0, boPrtBold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            dllPrinter.Save_Spool_Printer(String.Format("==========================================" & vbCrLf, 0), 0, boPrtBold)
            dllPrinter.Print_Spool_Printer(True)

            dllPrinter.SetJustification_Printer(0)
            ' intcnt still holds the number of checked rows from the first pass; the loop below
            ' reuses it as a counter, so this is its last use as a count.
            dllPrinter.Save_Spool_Printer("품목수량 : " & intcnt & " 개" & vbCrLf, 0, boPrtBold)
            dllPrinter.Print_Spool_Printer(True)

            ' The loop runs from 0 to OPT_PrtBlank inclusive, so one more blank line is fed than
            ' the option says. A setting of 3 feeds 4 lines, and a setting of 0 still feeds 1.
            For intcnt = 0 To OPT_PrtBlank
                dllPrinter.Save_Spool_Printer(String.Format(vbCrLf, 0), 0, boPrtBold)
                dllPrinter.Print_Spool_Printer(True)
            Next
        Catch exp As Exception
            MessageBox.Show(exp.Message)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Prints the same slip through PrinterControl, which is opened before any setting or text and
    ''' closed at the end. Size, alignment and bold are set again before rulers and headings rather
    ''' than relying on what the previous line used.
    ''' </summary>
    Private Sub PrintMove_STM7100()
        Dim strName, strCode, strStd As String
        Dim Zbuy As Double
        Dim ZBuyTotal As Double
        Dim i As Long

        Dim strHuMu As String
        Dim strHuMu1 As String
        Dim strGubun As String
        Dim strFontPosition As String
        Dim blnOpen As Boolean = False
        strStd = ""
        strGubun = ""
        strHuMu = ""
        Try
            Dim strNM3, strZG As String
            Dim intcnt As Integer 'SelectItem count
            Dim strPrintDate As String
            Dim ReturnValue As Integer

            Dim iBold As Long

            ZBuyTotal = 0
            Zbuy = 0
            i = 0

            intcnt = 0
            ' Same first pass as the other routines: checked rows are counted, the header takes
            ' columns 5 to 7 from the last checked row, and the printer is not opened when no row
            ' is checked.
            For i = 0 To m_RowCount - 1
                'Item 선택
                If Me.DGMove.Item(i, 0) = "√" Then
                    intcnt = intcnt + 1
                    '발행일취득..
                    strGubun = Me.DGMove.Item(i, 5)
                    strStd = Me.DGMove.Item(i, 6)
                    strHuMu = Me.DGMove.Item(i, 7)
                End If
            Next

            If intcnt = 0 Then
                MessageBox.Show("출력 할 내역을 선택 하세요.")
                Exit Sub
            End If
            ' Bold is an offset added to the base code 2000, so the bold call receives 2002 when
            ' OPT_PrtBold is exactly "True" and 2000 otherwise.
            If OPT_PrtBold = "True" Then
                iBold = 2
            Else
                iBold = 0
            End If

            ' blnOpen is set only after PrinterOpen returns, so the Catch block closes the printer
            ' only if it was opened. It is cleared after the normal close, so a later exception
            ' does not close it a second time.
            PrinterControl.PrinterOpen()
            blnOpen = True

            'SCM7100 Font  Size
            '2003 : 0.42 ~ 1, 2004:1.15~2.15, 2005:2.5~3.5, 2000 : Default...

            PrinterControl.PrinterSetBarCodeHeight(50)
            PrinterControl.PrinterSetBarCodeWidth(2211)
            PrinterControl.PrinterSetBarcodeText(2222)

            '폰트 순서 수정 2010.01.14
            PrinterControl.PrinterSetFont(2001, 2000, 2000, 2000, 2000)
            ' The title uses the larger size pair; the next block goes back to 2000, 2000 for body
            ' text.
            PrinterControl.PrinterSetFontSize(2004, 2005)

            PrinterControl.PrinterSetAlign(2101)
            PrinterControl.PrinterPrint("재고이동내역" & vbCrLf)
            PrinterControl.PrinterLineFeed(1)

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterSetBold(2000 + iBold)
            strNM3 = Format(Now(), "yyyy-MM-dd HH:mm")
            PrinterControl.PrinterPrint("발행  일시: " & strNM3 & vbCrLf)

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterSetBold(2000 + iBold)
            PrinterControl.PrinterPrint("==========================================" & vbCrLf)

            PrinterControl.PrinterSetFontSize(2004, 2000)
            PrinterControl.PrinterSetAlign(2101)
            PrinterControl.PrinterPrint("정     보" & vbCrLf)

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("==========================================" & vbCrLf)

            ' These four lines set nothing themselves and print under whatever size, alignment and
            ' bold were last set, here those of the ruler above.
            PrinterControl.PrinterPrint("출고창고: " & strGubun & vbCrLf)
            PrinterControl.PrinterPrint("입고창고: " & strStd & vbCrLf)
            PrinterControl.PrinterPrint("처리일자:  " & strHuMu & vbCrLf)
            PrinterControl.PrinterPrint("처 리 자:  " & g_sUsernm & vbCrLf)

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterSetBold(2000 + iBold)
            PrinterControl.PrinterPrint("==========================================" & vbCrLf)

            PrinterControl.PrinterSetFontSize(2004, 2000)
            PrinterControl.PrinterSetAlign(2101)
            PrinterControl.PrinterPrint("내     역" & vbCrLf)

            PrinterControl.PrinterSetFontSize(2000, 2000)
            PrinterControl.PrinterSetAlign(2100)
            PrinterControl.PrinterPrint("==========================================" & vbCrLf)

            PrinterControl.PrinterPrint(" 상품명                    박스     낱개  " & vbCrLf)
            PrinterControl.PrinterPrint("------------------------------------------" & vbCrLf)

            For i = 0 To m_RowCount - 1
                If Me.DGMove.Item(i, 0) = "√" Then
                    strName = Me.DGMove.Item(i, 1).ToString
                    strCode = Me.DGMove.Item(i, 2).ToString
                    strZG = Me.DGMove.Item(i, 3).ToString
                    ' Uses the same 28 + 7 + 7 layout and number formatting as the dllPrinter
                    ' slip, so both printers give identical columns.
                    PrinterControl.PrinterPrint(HLeft(strName, 28, False) & Format(Val(strCode), "#,##0.###").PadLeft(7) & Format(Val(strZG), "#,##0.###").PadLeft(7) & vbCrLf)

                    ZBuyTotal = ZBuyTotal + Val(strZG)
                    Zbuy = Zbuy + Val(strCode)

                End If
            Next

            PrinterControl.PrinterPrint("------------------------------------------" & vbCrLf)

            PrinterControl.PrinterPrint(" " & _
                             HLeft("합계", 27, False) & _
                             Format(Zbuy, "#,##0.###").PadLeft(7) & Format(Val(ZBuyTotal), "#,##0.###").PadLeft(7) & vbCrLf)

            PrinterControl.PrinterPrint("==========================================" & vbCrLf)
            PrinterControl.PrinterPrint("품목수량 : " & intcnt & " 개" & vbCrLf)

            ' Here the blank feed is passed once as a count to PrinterLineFeed instead of being
            ' looped from 0.
            PrinterControl.PrinterLineFeed(Val(OPT_PrtBlank))

            ' The return code of PrinterWaitComplete selects the message shown. Every branch,
            ' including codes not listed, closes the printer before blnOpen is cleared.
            ReturnValue = PrinterControl.PrinterWaitComplete()
            If ReturnValue = 999 Then   '// msgError      =   999
                PrinterControl.PrinterClose()
            ElseIf ReturnValue = 1017 Then '// msgPaperEmpty =  1017
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!용지가 없습니다.!!")
            ElseIf ReturnValue = 1018 Then '// msgOverheadPrinter  =  1018
                PrinterControl.PrinterClose()
                MessageBox.Show("!!ERROR!! !!Overhead Printer!!")
            Else
                PrinterControl.PrinterClose()
            End If
            blnOpen = False

        Catch exp As Exception
            If blnOpen Then PrinterControl.PrinterClose()
            MessageBox.Show(exp.Message)
        Finally

        End Try
    End Sub

    '*********************************************************************************
    '   대우 데스크탑 AT-970
    '*********************************************************************************
    Private Sub PrintMove_AT970()
        ' Builds the slip in text packets for the print object. Options and strings are added to a
        ' packet, PrnDef_TextPacketSend sends it, and PrnDef_PrintAndWaitComplete(50) returns a
        ' code, where 1, 2 and 3 each raise a message. OPT_PrtBold and OPT_PrtBlank are not read;
        ' emphasis comes from the option sets below.
        Dim strName, strCode, strStd As String
        Dim Zbuy As Double
        Dim ZBuyTotal As Double
        Dim i As Long

        Dim strHuMu As String
        Dim strHuMu1 As String
        Dim strGubun As String
        strStd = ""
        strGubun = ""
        strHuMu = ""
        Try
            Dim strNM3, strZG As String
            Dim intcnt As Integer 'SelectItem count
            Dim strPrintDate As String
            Dim ReturnValue As Integer

            Dim text_options As PrinterDLL_Net.Printer.TextOptions
            Dim text_options_warkao_sui As PrinterDLL_Net.Printer.TextOptions
            Dim text_options_headline As PrinterDLL_Net.Printer.TextOptions

            ZBuyTotal = 0
            Zbuy = 0
            i = 0

            intcnt = 0
            For i = 0 To m_RowCount - 1
                'Item 선택
                If Me.DGMove.Item(i, 0) = "√" Then
                    intcnt = intcnt + 1
                    '발행일취득..
                    strGubun = Me.DGMove.Item(i, 5)
                    strStd = Me.DGMove.Item(i, 6)
                    strHuMu = Me.DGMove.Item(i, 7)
                End If
            Next

            If intcnt = 0 Then
                MessageBox.Show("출력 할 내역을 선택 하세요.")
                Exit Sub
            End If
            ' Three option sets are used: text_options for plain lines, text_options_warkao_sui
            ' with double height and width for the title, and text_options_headline with emphasis
            ' and double width for the section headings.
            With text_options
                .bFont_A_B = 0
                .bEmphasized = 0
                .bDouble_Height = 0
                .bDouble_Width = 0
                .bUnderline = 0
                .nJustification = 0
                .nLineFeed_mm = 0 '              // 25.4mm = 1인치
            End With
            With text_options_warkao_sui
                .bFont_A_B = 0
                .bEmphasized = 0
                .bDouble_Height = 1
                .bDouble_Width = 1
                .bUnderline = 0
                .nJustification = 0
                .nLineFeed_mm = 0 '              // 25.4mm = 1인치
            End With
            With text_options_headline
                .bFont_A_B = 0
                .bEmphasized = 1
                .bDouble_Height = 0
                .bDouble_Width = 1
                .bUnderline = 0
                .nJustification = 0
                .nLineFeed_mm = 0 '              // 25.4mm = 1인치
            End With

            ' Speed and strobe come from the form-level g_iAT970 settings and are applied before
            ' the first packet is built.
            print.PrnDef_CurrentMax421(g_iAT970Speed, g_iAT970Strobe1, g_iAT970Strobe2)

            '*****************************************************************
            '      최초 Font A Size
            '*****************************************************************
            ReturnValue = print.PrnDef_TextPacketSetOptions(text_options_warkao_sui)
            print.PrnDef_TextPacketAddString(" 재고이동내역" & vbCrLf)


            ' Each heading is bracketed by SetOptions calls: the heading's set before it and
            ' text_options right after, so the body lines are added under the plain set.
            ReturnValue = print.PrnDef_TextPacketSetOptions(text_options)
            print.PrnDef_TextPacketAddString(" " & vbCrLf)

            print.PrnDef_TextPacketAddString("================================" & vbCrLf)

            ReturnValue = print.PrnDef_TextPacketSetOptions(text_options_headline)
            print.PrnDef_TextPacketAddString("    정   보" & vbCrLf)
            ReturnValue = print.PrnDef_TextPacketSetOptions(text_options)
            print.PrnDef_TextPacketAddString("================================" & vbCrLf)

            ReturnValue = print.PrnDef_TextPacketAddString("출고창고: " & strGubun & vbCrLf)
            ReturnValue = print.PrnDef_TextPacketAddString("입고창고: " & strStd & vbCrLf)
            ReturnValue = print.PrnDef_TextPacketAddString("처리일자:  " & strHuMu & vbCrLf)
            ReturnValue = print.PrnDef_TextPacketAddString("처 리 자:  " & g_sUsernm & vbCrLf)
            print.PrnDef_TextPacketAddString("================================" & vbCrLf)

            ReturnValue = print.PrnDef_TextPacketSetOptions(text_options_headline)
            print.PrnDef_TextPacketAddString("    내   역" & vbCrLf)
            ReturnValue = print.PrnDef_TextPacketSetOptions(text_options)
            print.PrnDef_TextPacketAddString("================================" & vbCrLf)

            print.PrnDef_TextPacketAddString(" 상품명          박스     낱개  " & vbCrLf)

            print.PrnDef_TextPacketAddString("--------------------------------" & vbCrLf)

            ' The header goes out as its own packet before any item rows. A paper or timeout code
            ' here only shows a message, and printing carries on with the rows.
            ReturnValue = print.PrnDef_TextPacketSend()

            Dim nErrorCode As Integer

            nErrorCode = print.PrnDef_PrintAndWaitComplete(50)
            If nErrorCode = 1 Then
                MessageBox.Show("No Paper")
            ElseIf nErrorCode = 2 Then
                MessageBox.Show("Ack Timerout")
            ElseIf nErrorCode = 3 Then
                MessageBox.Show("Response TimeOut")
            End If

            ' Item rows build up in a new packet that is flushed whenever the row index is a
            ' multiple of 10, counting all rows, checked or not. Row 0 triggers its own flush, so
            ' a checked row 0 prints alone, and rows 1 to 10 go out together when i reaches 10.
            For i = 0 To m_RowCount - 1
                If Me.DGMove.Item(i, 0) = "√" Then
                    strName = Me.DGMove.Item(i, 1).ToString
                    strCode = Me.DGMove.Item(i, 2).ToString
                    strZG = Me.DGMove.Item(i, 3).ToString

                    ' The name field is 22 characters and each quantity 5, which fills the
                    ' 32-character ruler. "12345" formats as "12,345", which is 6 characters and
                    ' overflows its 5-character field.
                    print.PrnDef_TextPacketAddString(HLeft(strName, 22, False) & Format(Val(strCode), "#,##0.###").PadLeft(5) & Format(Val(strZG), "#,##0.###").PadLeft(5) & vbCrLf)

                    ZBuyTotal = ZBuyTotal + Val(strZG)
                    Zbuy = Zbuy + Val(strCode)


                End If

                If (i Mod 10 = 0) Then
                    ReturnValue = print.PrnDef_TextPacketSend()

                    nErrorCode = print.PrnDef_PrintAndWaitComplete(50)
                    If nErrorCode = 1 Then
                        MessageBox.Show("No Paper")
                    ElseIf nErrorCode = 2 Then
                        MessageBox.Show("Ack Timerout")
                    ElseIf nErrorCode = 3 Then
                        MessageBox.Show("Response TimeOut")
                    End If
                End If
            Next

            ' Rows added since the last flush are still in the packet and go out with the totals
            ' in the final send.
            print.PrnDef_TextPacketAddString("--------------------------------" & vbCrLf)


            ' The leading space plus 21 characters keeps the totals aligned with the 22-character
            ' name field.
            print.PrnDef_TextPacketAddString(" " & _
                             HLeft("합계", 21, False) & _
                             Format(Zbuy, "#,##0.###").PadLeft(5) & Format(Val(ZBuyTotal), "#,##0.###").PadLeft(5) & vbCrLf)

            print.PrnDef_TextPacketAddString("================================" & vbCrLf)
            print.PrnDef_TextPacketAddString("품목수량 : " & intcnt & " 개" & vbCrLf)

            ' Seven fixed blank lines end the slip regardless of any option.
            print.PrnDef_TextPacketAddString(vbCrLf)
            print.PrnDef_TextPacketAddString(vbCrLf)
            print.PrnDef_TextPacketAddString(vbCrLf)
            print.PrnDef_TextPacketAddString(vbCrLf)
            print.PrnDef_TextPacketAddString(vbCrLf)
            print.PrnDef_TextPacketAddString(vbCrLf)
            print.PrnDef_TextPacketAddString(vbCrLf)


            ReturnValue = print.PrnDef_TextPacketSend()


            ' Codes 1 and 2 exit at once, while code 3 shows its message and falls through.
            ' Because this is the last step, all three end the routine the same way.
            nErrorCode = print.PrnDef_PrintAndWaitComplete(50)
            If nErrorCode = 1 Then
                MessageBox.Show("No Paper")
                Exit Sub
            ElseIf nErrorCode = 2 Then
                MessageBox.Show("Ack Timerout")
                Exit Sub
            ElseIf nErrorCode = 3 Then
                MessageBox.Show("Response TimeOut")
            End If

        Catch exp As Exception
            MessageBox.Show(exp.Message)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Prints through a Bluebird BIP printer object created locally for this call. Lines are 32
    ''' characters, with the item layout narrowed to 22 + 5 + 5.
    ''' </summary>
    Private Sub PrintMove_Bip1300()
        Dim strName, strCode, strStd As String
        Dim Zbuy As Double
        Dim ZBuyTotal As Double
        Dim i As Long

        Dim strHuMu As String
        Dim strHuMu1 As String
        Dim strGubun As String
        Dim bipPrinter As New Bluebird.BIP.Printer.Printer
        Dim boPrtBold As Long

        strStd = ""
        strGubun = ""
        strHuMu = ""
        Try
            Dim strNM3, strZG As String
            Dim intcnt As Integer 'SelectItem count

            ZBuyTotal = 0
            Zbuy = 0
            i = 0

            intcnt = 0
            For i = 0 To m_RowCount - 1
                'Item 선택
                If Me.DGMove.Item(i, 0) = "√" Then
                    intcnt = intcnt + 1
                    '발행일취득..
                    strGubun = Me.DGMove.Item(i, 5)
                    strStd = Me.DGMove.Item(i, 6)
                    strHuMu = Me.DGMove.Item(i, 7)
                End If
            Next

            If intcnt = 0 Then
                MessageBox.Show("출력 할 내역을 선택 하세요.")
                Exit Sub
            End If

            '인쇄의 굵기 선택 Default : 0 / Bold 선택 시 : 1
            If OPT_PrtBold = "True" Then
                boPrtBold = 1
            Else
                boPrtBold = 0
            End If

            ' Open(0) returning False stops before any text is sent. The grid scan has already
            ' run, so the no-selection message comes before any open failure.
            If bipPrinter.Open(0) = False Then
                MessageBox.Show("Open Error")
                Exit Sub
            End If

            '인쇄농도 조절 (최소 : 1, 최대 : 15)
            bipPrinter.SetDensity(4)

            '인쇄 간격 조절 (최소 : 0, 기본 : 24, 최대 : 255)
            bipPrinter.SetLineSpacing(24)

            '폰트 선택 0 : 8pixel, 1 : 16pixel, 2 : 24pixel 
            bipPrinter.RegisterFontType(2)

            ' The second PrintText argument is a sum of style flags. The title uses the fixed sum
            ' 2 + 8 + 16 + 32 without boPrtBold, so it looks the same whatever the bold option.
            ' Headings add 8 to boPrtBold, and body lines use boPrtBold alone.
            bipPrinter.PrintText("재고이동내역" & vbCrLf, 2 + 8 + 16 + 32)
            bipPrinter.PrintText(" " & vbCrLf, boPrtBold)
            bipPrinter.PrintText("================================" & vbCrLf, boPrtBold)

            bipPrinter.PrintText("   정      보   " & vbCrLf, 8 + boPrtBold)
            bipPrinter.PrintText("================================" & vbCrLf, boPrtBold)

            bipPrinter.PrintText("출고창고: " & strGubun & vbCrLf, boPrtBold)
            bipPrinter.PrintText("입고창고: " & strStd & vbCrLf, boPrtBold)
            bipPrinter.PrintText("처리일자:  " & strHuMu & vbCrLf, boPrtBold)
            bipPrinter.PrintText("처 리 자:  " & g_sUsernm & vbCrLf, boPrtBold)
            bipPrinter.PrintText("================================" & vbCrLf, boPrtBold)


            bipPrinter.PrintText("   내      역   " & vbCrLf, 8 + boPrtBold)
            bipPrinter.PrintText("================================" & vbCrLf, boPrtBold)

            ' The header row is laid out for 32 columns, to match the 22 + 5 + 5 item lines below.
            bipPrinter.PrintText(" 상품명                박스 낱개" & vbCrLf, boPrtBold)
            bipPrinter.PrintText("--------------------------------" & vbCrLf, boPrtBold)

            For i = 0 To m_RowCount - 1
                If Me.DGMove.Item(i, 0) = "√" Then
                    strName = Me.DGMove.Item(i, 1).ToString
                    strCode = Me.DGMove.Item(i, 2).ToString
                    strZG = Me.DGMove.Item(i, 3).ToString

                    bipPrinter.PrintText(HLeft(strName, 22, False) & Format(Val(strCode), "#,##0.###").PadLeft(5) & Format(Val(strZG), "#,##0.###").PadLeft(5) & vbCrLf, boPrtBold)


                    ' Zbuy sums the box column and ZBuyTotal the piece column; the totals line
                    ' formats both Doubles directly.
                    ZBuyTotal = ZBuyTotal + Val(strZG)
                    Zbuy = Zbuy + Val(strCode)
                End If
            Next
            bipPrinter.PrintText("--------------------------------" & vbCrLf, boPrtBold)

            bipPrinter.PrintText(" " & _
                             HLeft("합계", 21, False) & _
                             Format(Zbuy, "#,##0.###").PadLeft(5) & Format(ZBuyTotal, "#,##0.###").PadLeft(5) & vbCrLf, boPrtBold)
            bipPrinter.PrintText("================================" & vbCrLf, boPrtBold)

            bipPrinter.PrintText("품목수량 : " & intcnt & " 개" & vbCrLf, boPrtBold)

            ' Counting from 0 to Val(OPT_PrtBlank) inclusive feeds one more blank line than the
            ' option value. These lines pass style 0, so bold never applies to them.
            For intcnt = 0 To Val(OPT_PrtBlank)
                bipPrinter.PrintText(vbCrLf, 0)
            Next
        Catch exp As Exception
            MessageBox.Show(exp.Message)
        Finally
            ' Runs after every exit from the Try block, including the early Exit Sub for no
            ' selection or a failed Open, so the printer object is always waited on and closed.
            bipPrinter.WaitUntilPrintEnd()
            bipPrinter.Close()
        End Try
    End Sub
End Class
