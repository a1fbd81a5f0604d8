/* Stand-in for MSR_DLL.dll, the STM magnetic card reader library that modSTMCardReader.vb declares
 * (CardOpen, CardClose, CardReadString). A swipe is a file CardSwipe.txt in the folder holding this
 * library: up to three lines, track 1, track 2 and track 3. While the reader is open a thread looks
 * for that file every 300 ms, reads and deletes it, keeps the tracks and posts one message per
 * non-empty track to the window given to CardOpen, through the CoreDll stand-in's PostMessageW. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <libgen.h>
#include <pthread.h>
#include <stdint.h>
#include <stdio.h>
#include <string.h>
#include <sys/stat.h>
#include <unistd.h>

#define CARDREADER_OK 0x7D0
#define CARDREADER_ERROR_SERIAL_DATA 0x7DD
#define CARDREADER_ERROR_ALREADY_USED 0x7DF
#define GET_TRK1 4
#define GET_TRK2 2
#define GET_TRK3 3

int PostMessageW(void *hwnd, unsigned int msg, uintptr_t wParam, intptr_t lParam);

static const unsigned int track_msg[3] = { 0x852, 0x84F, 0x850 };  /* WM_MSR_TRACKDATA1..3 */
static char tracks[3][256];
static char swipe_path[4096];
static void *target;
static volatile int running;
static pthread_t poller;
static pthread_mutex_t lock = PTHREAD_MUTEX_INITIALIZER;

static void *poll_swipes(void *unused)
{
    while (running) {
        struct stat st;
        FILE *f;
        if (stat(swipe_path, &st) == 0 && st.st_size > 0 && (f = fopen(swipe_path, "r"))) {
            char got[3][256] = { "", "", "" };
            for (int i = 0; i < 3 && fgets(got[i], sizeof got[i], f); i++)
                got[i][strcspn(got[i], "\r\n")] = '\0';
            fclose(f);
            unlink(swipe_path);
            pthread_mutex_lock(&lock);
            memcpy(tracks, got, sizeof tracks);
            pthread_mutex_unlock(&lock);
            for (int i = 0; i < 3; i++)
                if (got[i][0]) PostMessageW(target, track_msg[i], 0, 0);
        }
        usleep(300000);
    }
    return unused;
}

int CardOpen(void *hwnd)
{
    Dl_info info;
    char lib[4096];
    if (running) return CARDREADER_ERROR_ALREADY_USED;
    if (!dladdr((void *)CardOpen, &info)) return CARDREADER_ERROR_SERIAL_DATA;
    snprintf(lib, sizeof lib, "%s", info.dli_fname);
    snprintf(swipe_path, sizeof swipe_path, "%s/CardSwipe.txt", dirname(lib));
    memset(tracks, 0, sizeof tracks);
    target = hwnd;
    running = 1;
    if (pthread_create(&poller, NULL, poll_swipes, NULL) != 0) { running = 0; return CARDREADER_ERROR_SERIAL_DATA; }
    return CARDREADER_OK;
}

int CardClose(void)
{
    if (running) { running = 0; pthread_join(poller, NULL); }
    return CARDREADER_OK;
}

/* VB passes a StringBuilder (Ansi, so UTF-8 under Mono) of capacity >= length. */
int CardReadString(int cardType, char *buffer, int length)
{
    int i = cardType == GET_TRK1 ? 0 : cardType == GET_TRK2 ? 1 : cardType == GET_TRK3 ? 2 : -1;
    if (i < 0 || !buffer || length <= 0) return CARDREADER_ERROR_SERIAL_DATA;
    pthread_mutex_lock(&lock);
    snprintf(buffer, (size_t)length, "%s", tracks[i]);
    pthread_mutex_unlock(&lock);
    return CARDREADER_OK;
}
