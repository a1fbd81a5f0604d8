/* Stand-in for Porti_IrDA.dll, the Woosim IrDA printer library, as src/FrmEntry.vb declares it
 * (DllImport): only the functions the program calls (InitPrinter, ControlCommand,
 * SaveSpool, PrintSpool, ClosePrinter). SaveSpool gathers text; each PrintSpool prints it as one job
 * to PrinterOut.txt (printer_out.h), device "Woosim". Marks: [B] when Emphasis is true, [L] when
 * FontValue is not 0 (the routines pass 2 for the total, 3 for the title). ControlCommand (ESC SP n,
 * right spacing) leaves no mark. Marshalling as Mono does it for both DllImport and Declare: String
 * is UTF-8 char*, Boolean a 4-byte BOOL, Byte() a
 * pointer to the bytes. */
#include "printer_out.h"
#include <stdlib.h>

typedef struct { char *text; int bold, large; } piece;

static int is_open;
static piece *spool;
static int pieces, spool_bytes;

/* Returns 1 when the port (PrinterOut.txt) opens, else 0. */
int InitPrinter(const char *sPortName, int BaudRate, int Protocol)
{
    is_open = po_append("", 0);
    return is_open;
}

/* Returns the number of command bytes taken, 0 when the printer is closed. */
int ControlCommand(const unsigned char *Cmd, int Length)
{
    return is_open ? Length : 0;
}

/* Returns the number of text bytes in the spool, 0 when the printer is closed. */
int SaveSpool(char *strData, int FontValue, int Emphasis)
{
    if (!is_open) return 0;
    spool = realloc(spool, (pieces + 1) * sizeof *spool);
    spool[pieces].text = strdup(strData);
    spool[pieces].bold = Emphasis != 0;
    spool[pieces].large = FontValue != 0;
    pieces++;
    spool_bytes += strlen(strData);
    return spool_bytes;
}

static void clear_spool(void)
{
    while (pieces) free(spool[--pieces].text);
    spool_bytes = 0;
}

/* Prints the spool as one job; Delete_Spool empties it afterwards. Returns the bytes printed. */
int PrintSpool(int Delete_Spool)
{
    int i, n = spool_bytes;
    if (!is_open || !pieces) return 0;
    po_begin_job("Woosim");
    for (i = 0; i < pieces; i++) po_text(spool[i].text, spool[i].bold, spool[i].large);
    po_end_job();
    if (Delete_Spool) clear_spool();
    return n;
}

/* Returns true when the printer was open. */
int ClosePrinter(void)
{
    int was_open = is_open;
    clear_spool();
    is_open = 0;
    return was_open;
}
