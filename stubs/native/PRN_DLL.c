/* Stand-in for PRN_DLL.dll, the STM-7100/STM-7700 printer library, as src/ModSTM7100Prt.vb
 * (class PrinterControl) declares it: only the functions the program calls. Printing goes to
 * PrinterOut.txt (printer_out.h), device "STM"; a job runs from PrinterOpen to PrinterClose.
 * Marks: [B] while PrinterSetBold or PrinterSetFont's nBold is PRINTER_FONT_BOLD (2002); [L] while
 * PrinterSetFontSize or PrinterSetFont asks for double width (2004) or double height (2005);
 * PrinterLineFeed(n) writes [FEED n]. Font mode, underline, alignment, line spacing, language and
 * the barcode settings leave no mark (no barcode is printed: the program calls no barcode print).
 * Strings arrive as UTF-8 (Ansi, which Mono marshals as UTF-8). */
#include "printer_out.h"

#define PRINTER_OK 999
#define PRINTER_ERROR 1000
#define FONT_BOLD 2002
#define FONT_DOUBLEWIDTH 2004
#define FONT_DOUBLEHEIGHT 2005

static int is_open, bold, large;

int PrinterOpen(void)
{
    if (!po_append("", 0)) return 0;
    po_begin_job("STM");
    is_open = 1;
    bold = large = 0;
    return 1;
}

int PrinterClose(void)
{
    if (!is_open) return 0;
    po_end_job();
    is_open = 0;
    return 1;
}

/* Text is on paper as soon as PrinterPrint returns. */
int PrinterWaitComplete(void)
{
    return is_open ? PRINTER_OK : PRINTER_ERROR;
}

int PrinterPrint(char *strData)
{
    if (!is_open) return 0;
    po_text(strData, bold, large);
    return 1;
}

int PrinterLineFeed(int nNum)
{
    if (!is_open) return 0;
    po_feed(nNum);
    return 1;
}

int PrinterSetFont(int nMode, int nBold, int nHeight, int nWidth, int nUnder)
{
    bold = nBold == FONT_BOLD;
    large = nHeight == FONT_DOUBLEHEIGHT || nWidth == FONT_DOUBLEWIDTH;
    return 1;
}

int PrinterSetFontSize(int nWidth, int nHeight)
{
    large = nHeight == FONT_DOUBLEHEIGHT || nWidth == FONT_DOUBLEWIDTH;
    return 1;
}

int PrinterSetBold(int nBold)
{
    bold = nBold == FONT_BOLD;
    return 1;
}

int PrinterSetAlign(int nMode) { return 1; }
int PrinterSetSpacingLine(int nLineNumber) { return 1; }
int PrinterSetFontLang(int nMode) { return 1; }
int PrinterSetBarcodeText(int nVal) { return 1; }
int PrinterSetBarCodeHeight(int nHeight) { return 1; }
int PrinterSetBarCodeWidth(int nWidth) { return 1; }
