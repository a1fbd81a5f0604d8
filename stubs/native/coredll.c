/* Stand-in for the Windows CE system library CoreDll.Dll: CreateMutexW and GetLastError, as
 * FrmLogin.vb declares them, and a posted-message queue (PostMessageW/PeekMessageW) through which
 * native stand-ins such as MSR_DLL reach a MessageWindow (the WindowsCE.Forms stand-in polls it).
 * A named mutex is a lock file $TMPDIR/<name>.mutex (/tmp without TMPDIR) held with flock for the
 * life of the process. */
#include <fcntl.h>
#include <pthread.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <sys/file.h>
#include <time.h>

#define ERROR_ALREADY_EXISTS 183
#define PM_REMOVE 1

typedef struct { void *hwnd; unsigned int message; uintptr_t wParam; intptr_t lParam;
                 unsigned int time; struct { int x, y; } pt; } MSG;

static __thread int last_error;

int GetLastError(void) { return last_error; }

/* DllImport without CharSet: the name arrives as a UTF-8 char*. */
intptr_t CreateMutexW(void *attributes, int initialOwner, const char *name)
{
    char path[512];
    int fd, n = snprintf(path, sizeof path, "%s/", getenv("TMPDIR") ? getenv("TMPDIR") : "/tmp");
    snprintf(path + n, sizeof path - n, "%s.mutex", name);
    for (char *p = path + n; *p; p++)
        if (*p == '/') *p = '_';
    fd = open(path, O_RDWR | O_CREAT | O_CLOEXEC, 0666);
    if (fd < 0) { last_error = 5; return 0; }          /* ERROR_ACCESS_DENIED */
    last_error = flock(fd, LOCK_EX | LOCK_NB) == 0 ? 0 : ERROR_ALREADY_EXISTS;
    return fd + 1;                                      /* never 0; fd stays open */
}

struct node { MSG msg; struct node *next; };
static struct node *head, *tail;
static pthread_mutex_t queue_lock = PTHREAD_MUTEX_INITIALIZER;

int PostMessageW(void *hwnd, unsigned int msg, uintptr_t wParam, intptr_t lParam)
{
    struct timespec ts;
    struct node *n = calloc(1, sizeof *n);
    if (!n) return 0;
    clock_gettime(CLOCK_MONOTONIC, &ts);
    n->msg.hwnd = hwnd; n->msg.message = msg; n->msg.wParam = wParam; n->msg.lParam = lParam;
    n->msg.time = (unsigned int)(ts.tv_sec * 1000 + ts.tv_nsec / 1000000);
    pthread_mutex_lock(&queue_lock);
    if (tail) tail->next = n; else head = n;
    tail = n;
    pthread_mutex_unlock(&queue_lock);
    return 1;
}

/* The oldest message posted to hWnd within [min, max] (0, 0: any), removed with PM_REMOVE. */
int PeekMessageW(MSG *lpMsg, void *hWnd, unsigned int min, unsigned int max, unsigned int remove)
{
    struct node *n, *prev = NULL;
    int found;
    pthread_mutex_lock(&queue_lock);
    for (n = head; n; prev = n, n = n->next)
        if (n->msg.hwnd == hWnd && ((min == 0 && max == 0) || (n->msg.message >= min && n->msg.message <= max)))
            break;
    found = n != NULL;
    if (found) {
        *lpMsg = n->msg;
        if (remove & PM_REMOVE) {
            if (prev) prev->next = n->next; else head = n->next;
            if (tail == n) tail = prev;
            free(n);
        }
    }
    pthread_mutex_unlock(&queue_lock);
    return found;
}
