/* Part of the native printer stand-ins (prn_dll.c, porti_irda.c; each includes it): stands in for
 * the paper. Appends what a printer prints to PrinterOut.txt beside the stand-in library (found
 * with dladdr), as the managed stand-ins do (stubs/PrinterOut.vb):
 *   ==== <device> ====  starts each print job.
 *   Then one line per printed line. Text is split at CR LF, CR or LF; a text that does not end in a
 *   newline goes on with the next text, up to a newline or the end of the job.
 *   [B] and then [L] stand before a line when the text that began it was bold or large; a line with
 *   no text has no mark. [FEED n] is a line feed of n lines (n > 0).
 * Callers begin a job before text. Text comes from Mono as UTF-8 and is written as it comes. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <libgen.h>
#include <limits.h>
#include <stdio.h>
#include <string.h>

static int po_in_job, po_in_line;

static const char *po_path(void)
{
    static char path[PATH_MAX];
    if (!path[0]) {
        Dl_info info;
        char dir[PATH_MAX];
        dladdr((void *)po_path, &info);
        snprintf(dir, sizeof dir, "%s", info.dli_fname);
        snprintf(path, sizeof path, "%s/PrinterOut.txt", dirname(dir));
    }
    return path;
}

/* Appends n bytes; returns 0 when the file cannot be opened. n = 0 only checks that it can. */
static int po_append(const char *s, size_t n)
{
    FILE *f = fopen(po_path(), "ab");
    if (!f) return 0;
    fwrite(s, 1, n, f);
    fclose(f);
    return 1;
}

static void po_end_job(void)
{
    if (po_in_line) po_append("\n", 1);
    po_in_line = po_in_job = 0;
}

static void po_begin_job(const char *device)
{
    char head[64];
    po_end_job();
    po_append(head, snprintf(head, sizeof head, "==== %s ====\n", device));
    po_in_job = 1;
}

static void po_text(const char *s, int bold, int large)
{
    for (; *s; s++) {
        if (*s == '\r' || *s == '\n') {
            po_append("\n", 1);
            po_in_line = 0;
            if (s[0] == '\r' && s[1] == '\n') s++;
            continue;
        }
        if (!po_in_line) {
            if (bold) po_append("[B]", 3);
            if (large) po_append("[L]", 3);
            po_in_line = 1;
        }
        po_append(s, strcspn(s, "\r\n"));
        s += strcspn(s, "\r\n") - 1;
    }
}

static void __attribute__((unused)) po_feed(int n)
{
    char line[32];
    if (n <= 0) return;
    if (po_in_line) po_append("\n", 1);
    po_in_line = 0;
    po_append(line, snprintf(line, sizeof line, "[FEED %d]\n", n));
}
