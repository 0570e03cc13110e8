/* Stand-in for winmm.dll's waveOut functions as NAudio 1.10.0's WaveOut calls them: one output
 * device that plays each buffer in real time on a thread per open handle, appends the bytes played to
 * the file named by STUB_WAVE_OUT (when set), marks the buffer WHDR_DONE and notifies the owner:
 * CALLBACK_FUNCTION by calling it, CALLBACK_WINDOW by posting MM_WOM_OPEN/DONE/CLOSE to the window as
 * Mono's X11 driver receives posted messages (lParam is a copy of the WAVEHDR below 2 GiB, since X
 * carries 32 bits). Handles are small integers. */
#include "win32stub.h"
#include <fcntl.h>
#include <pthread.h>
#include <stdlib.h>
#include <string.h>
#include <sys/mman.h>
#include <time.h>
#include <unistd.h>

typedef struct wavehdr {
    char *lpData;
    uint32_t dwBufferLength, dwBytesRecorded;
    uintptr_t dwUser;
    uint32_t dwFlags, dwLoops;
    struct wavehdr *lpNext;
    uintptr_t reserved;
} WAVEHDR;

typedef struct {
    uint16_t wFormatTag, nChannels;
    uint32_t nSamplesPerSec, nAvgBytesPerSec;
    uint16_t nBlockAlign, wBitsPerSample, cbSize;
} WAVEFORMATEX;

typedef void (*WAVEPROC)(HANDLE, uint32_t, uintptr_t, uintptr_t, uintptr_t);

enum { WHDR_DONE = 1, WHDR_PREPARED = 2, WHDR_INQUEUE = 0x10 };
enum { NOERROR = 0, BADDEVICEID = 2, ALLOCATED = 4, INVALHANDLE = 5, INVALPARAM = 11,
       BADFORMAT = 32, STILLPLAYING = 33, UNPREPARED = 34 };
enum { WOM_OPEN = 0x3BB, WOM_CLOSE = 0x3BC, WOM_DONE = 0x3BD };
enum { CALLBACK_WINDOW = 0x10000, CALLBACK_FUNCTION = 0x30000 };

static struct dev {
    int used, closing, paused, busy;
    uint32_t avg, align, cbtype;
    uintptr_t cb, inst;
    WAVEHDR *head, *tail;
    int64_t pos_ns, seg_start; /* played part of the head buffer; start of the running stretch */
    pthread_t thread;
    pthread_cond_t cv;
} devs[32];
static pthread_mutex_t m = PTHREAD_MUTEX_INITIALIZER;
static uint32_t volume = 0xFFFFFFFF;
static WAVEHDR *low;   /* ring of WAVEHDR copies for window messages */
static unsigned int lowpos;

static int64_t now_ns(void)
{
    struct timespec t;
    clock_gettime(CLOCK_MONOTONIC, &t);
    return t.tv_sec * 1000000000LL + t.tv_nsec;
}

static struct dev *dev_of(HANDLE h)
{
    uintptr_t i = (uintptr_t)h - 1;
    return i < 32 && devs[i].used ? &devs[i] : NULL;
}

static HANDLE handle_of(struct dev *v) { return (HANDLE)(uintptr_t)(v - devs + 1); }

static int64_t duration(struct dev *v, WAVEHDR *h) { return (int64_t)h->dwBufferLength * 1000000000LL / v->avg; }

static void append(const char *data, size_t n)
{
    const char *path = getenv("STUB_WAVE_OUT");
    int fd;
    if (!path || !*path || !n || (fd = open(path, O_WRONLY | O_CREAT | O_APPEND, 0644)) < 0) return;
    while (n) {
        ssize_t k = write(fd, data, n);
        if (k <= 0) break;
        data += k;
        n -= (size_t)k;
    }
    close(fd);
}

/* Called without the lock; cbtype/cb/inst are a snapshot taken under it. */
static void notify(HANDLE hv, uint32_t cbtype, uintptr_t cb, uintptr_t inst, uint32_t msg, WAVEHDR *h)
{
    if (cbtype == CALLBACK_FUNCTION) {
        ((WAVEPROC)cb)(hv, msg, inst, (uintptr_t)h, 0);
    } else if (cbtype == CALLBACK_WINDOW) {
        uintptr_t lp = 0;
        if (h) {
            pthread_mutex_lock(&m);
            if (!low) {
                low = mmap(NULL, 1024 * sizeof(WAVEHDR), PROT_READ | PROT_WRITE,
                           MAP_PRIVATE | MAP_ANONYMOUS | MAP_32BIT, -1, 0);
                if (low == MAP_FAILED) low = NULL;
            }
            if (low) {
                WAVEHDR *c = &low[lowpos++ % 1024];
                *c = *h;
                lp = (uintptr_t)c;
            }
            pthread_mutex_unlock(&m);
            if (!lp) return;
        }
        Display *d = xbegin();
        if (d) {
            xpost(d, (Window)cb, msg, (uintptr_t)hv, lp);
            xend();
        }
    }
}

static void *player(void *arg)
{
    struct dev *v = arg;
    HANDLE hv = handle_of(v);
    pthread_mutex_lock(&m);
    for (;;) {
        while (!v->closing && (!v->head || v->paused)) pthread_cond_wait(&v->cv, &m);
        if (v->closing) break;
        int64_t now = now_ns();
        if (!v->seg_start) v->seg_start = now;
        WAVEHDR *h = v->head;
        int64_t left = duration(v, h) - (v->pos_ns + now - v->seg_start);
        if (left > 0) {
            struct timespec t;
            clock_gettime(CLOCK_REALTIME, &t);
            int64_t until = t.tv_sec * 1000000000LL + t.tv_nsec + left;
            t.tv_sec = until / 1000000000LL;
            t.tv_nsec = until % 1000000000LL;
            pthread_cond_timedwait(&v->cv, &m, &t);
            continue;
        }
        v->head = h->lpNext;
        if (!v->head) v->tail = NULL;
        v->pos_ns = 0;
        v->seg_start = v->head ? now : 0;
        append(h->lpData, h->dwBufferLength);
        h->dwFlags = (h->dwFlags & ~WHDR_INQUEUE) | WHDR_DONE;
        uint32_t cbtype = v->cbtype;
        uintptr_t cb = v->cb, inst = v->inst;
        v->busy++;
        pthread_mutex_unlock(&m);
        notify(hv, cbtype, cb, inst, WOM_DONE, h);
        pthread_mutex_lock(&m);
        v->busy--;
        pthread_cond_broadcast(&v->cv);
    }
    pthread_mutex_unlock(&m);
    return NULL;
}

EXPORT uint32_t waveOutGetNumDevs(void) { return 1; }

/* WAVEOUTCAPS (or WAVEOUTCAPS2, with its GUIDs left zero) of the one device, named "Stand-in wave
 * output": the W layout when the size given is that of one (84 or 132 bytes), else the A one. */
EXPORT uint32_t waveOutGetDevCaps(uintptr_t id, unsigned char *caps, uint32_t size)
{
    static const char name[] = "Stand-in wave output";
    const uint32_t formats = 0xFFFFF, support = 0xC; /* every WAVE_FORMAT_*; WAVECAPS_VOLUME | LRVOLUME */
    const uint16_t channels = 2;
    int wide = size == 84 || size == 132, at = wide ? 72 : 40; /* after wMid, wPid, vDriverVersion, szPname[32] */
    if (id != 0 && (uint32_t)id != 0xFFFFFFFF) return BADDEVICEID;
    if (!caps || size < 52) return INVALPARAM;
    memset(caps, 0, size);
    if (wide) utf8_to_utf16(name, (WCHAR *)(caps + 8), 32);
    else strcpy((char *)caps + 8, name);
    memcpy(caps + at, &formats, 4);
    memcpy(caps + at + 4, &channels, 2);
    memcpy(caps + at + 8, &support, 4);
    return NOERROR;
}
ALIAS(waveOutGetDevCapsA, waveOutGetDevCaps);
ALIAS(waveOutGetDevCapsW, waveOutGetDevCaps);

EXPORT uint32_t waveOutOpen(HANDLE *phwo, uintptr_t id, const WAVEFORMATEX *f, uintptr_t cb, uintptr_t inst, uint32_t flags)
{
    struct dev *v = NULL;
    uint32_t cbtype = flags & 0x70000;
    if (id != 0 && (uint32_t)id != 0xFFFFFFFF) return BADDEVICEID;   /* device 0 or WAVE_MAPPER */
    if (!f || !f->nAvgBytesPerSec || !f->nBlockAlign || !f->nChannels ||
        (f->wFormatTag != 1 && f->wFormatTag != 3 && f->wFormatTag != 0xFFFE)) return BADFORMAT;
    if (flags & 1) return NOERROR;                                     /* WAVE_FORMAT_QUERY */
    if (!phwo || ((cbtype == CALLBACK_FUNCTION || cbtype == CALLBACK_WINDOW) && !cb)) return INVALPARAM;
    pthread_mutex_lock(&m);
    for (int i = 0; i < 32 && !v; i++)
        if (!devs[i].used) v = &devs[i];
    if (!v) { pthread_mutex_unlock(&m); return ALLOCATED; }
    memset(v, 0, sizeof *v);
    v->used = 1;
    v->avg = f->nAvgBytesPerSec;
    v->align = f->nBlockAlign;
    v->cbtype = cbtype;
    v->cb = cb;
    v->inst = inst;
    pthread_cond_init(&v->cv, NULL);
    pthread_create(&v->thread, NULL, player, v);
    *phwo = handle_of(v);
    pthread_mutex_unlock(&m);
    notify(*phwo, cbtype, cb, inst, WOM_OPEN, NULL);
    return NOERROR;
}

EXPORT uint32_t waveOutPrepareHeader(HANDLE hv, WAVEHDR *h, uint32_t size)
{
    if (!dev_of(hv)) return INVALHANDLE;
    if (!h || size < sizeof *h) return INVALPARAM;
    h->dwFlags |= WHDR_PREPARED;
    return NOERROR;
}

EXPORT uint32_t waveOutUnprepareHeader(HANDLE hv, WAVEHDR *h, uint32_t size)
{
    if (!dev_of(hv)) return INVALHANDLE;
    if (!h || size < sizeof *h) return INVALPARAM;
    if (h->dwFlags & WHDR_INQUEUE) return STILLPLAYING;
    h->dwFlags &= ~WHDR_PREPARED;
    return NOERROR;
}

EXPORT uint32_t waveOutWrite(HANDLE hv, WAVEHDR *h, uint32_t size)
{
    uint32_t r = NOERROR;
    pthread_mutex_lock(&m);
    struct dev *v = dev_of(hv);
    if (!v) r = INVALHANDLE;
    else if (!h || size < sizeof *h) r = INVALPARAM;
    else if (!(h->dwFlags & WHDR_PREPARED)) r = UNPREPARED;
    else if (h->dwFlags & WHDR_INQUEUE) r = STILLPLAYING;
    else {
        h->dwFlags = (h->dwFlags & ~WHDR_DONE) | WHDR_INQUEUE;
        h->lpNext = NULL;
        if (v->tail) v->tail->lpNext = h;
        else v->head = h;
        v->tail = h;
        pthread_cond_broadcast(&v->cv);
    }
    pthread_mutex_unlock(&m);
    return r;
}

EXPORT uint32_t waveOutPause(HANDLE hv)
{
    pthread_mutex_lock(&m);
    struct dev *v = dev_of(hv);
    if (v && !v->paused) {
        if (v->seg_start) v->pos_ns += now_ns() - v->seg_start;
        v->seg_start = 0;
        v->paused = 1;
        pthread_cond_broadcast(&v->cv);
    }
    pthread_mutex_unlock(&m);
    return v ? NOERROR : INVALHANDLE;
}

EXPORT uint32_t waveOutRestart(HANDLE hv)
{
    pthread_mutex_lock(&m);
    struct dev *v = dev_of(hv);
    if (v && v->paused) {
        v->paused = 0;
        v->seg_start = 0;
        pthread_cond_broadcast(&v->cv);
    }
    pthread_mutex_unlock(&m);
    return v ? NOERROR : INVALHANDLE;
}

/* Stops playback: the part of the current buffer played so far is written out, every queued buffer
 * is returned done (in this thread for function callbacks) and the device is no longer paused. */
EXPORT uint32_t waveOutReset(HANDLE hv)
{
    pthread_mutex_lock(&m);
    struct dev *v = dev_of(hv);
    if (!v) { pthread_mutex_unlock(&m); return INVALHANDLE; }
    WAVEHDR *h = v->head;
    if (h) {
        int64_t played = v->pos_ns + (v->seg_start ? now_ns() - v->seg_start : 0);
        uint64_t bytes = (uint64_t)played * v->avg / 1000000000ULL;
        bytes -= bytes % v->align;
        append(h->lpData, bytes < h->dwBufferLength ? bytes : h->dwBufferLength);
    }
    for (WAVEHDR *p = h; p; p = p->lpNext) p->dwFlags = (p->dwFlags & ~WHDR_INQUEUE) | WHDR_DONE;
    v->head = v->tail = NULL;
    v->pos_ns = v->seg_start = 0;
    v->paused = 0;
    uint32_t cbtype = v->cbtype;
    uintptr_t cb = v->cb, inst = v->inst;
    pthread_mutex_unlock(&m);
    while (h) {
        WAVEHDR *next = h->lpNext;
        notify(hv, cbtype, cb, inst, WOM_DONE, h);
        h = next;
    }
    /* let a buffer the player is returning right now arrive first (bounded: its callback may wait
     * for a lock the caller holds) */
    pthread_mutex_lock(&m);
    if (!pthread_equal(pthread_self(), v->thread)) {
        struct timespec t;
        clock_gettime(CLOCK_REALTIME, &t);
        t.tv_nsec += 200000000L;
        if (t.tv_nsec >= 1000000000L) { t.tv_sec++; t.tv_nsec -= 1000000000L; }
        while (v->busy && pthread_cond_timedwait(&v->cv, &m, &t) == 0) {}
    }
    pthread_mutex_unlock(&m);
    return NOERROR;
}

EXPORT uint32_t waveOutClose(HANDLE hv)
{
    pthread_mutex_lock(&m);
    struct dev *v = dev_of(hv);
    if (!v) { pthread_mutex_unlock(&m); return INVALHANDLE; }
    if (v->head) { pthread_mutex_unlock(&m); return STILLPLAYING; }
    v->closing = 1;
    pthread_cond_broadcast(&v->cv);
    uint32_t cbtype = v->cbtype;
    uintptr_t cb = v->cb, inst = v->inst;
    pthread_t t = v->thread;
    pthread_mutex_unlock(&m);
    if (pthread_equal(pthread_self(), t)) pthread_detach(t);
    else pthread_join(t, NULL);
    notify(hv, cbtype, cb, inst, WOM_CLOSE, NULL);
    pthread_mutex_lock(&m);
    pthread_cond_destroy(&v->cv);
    v->used = 0;
    pthread_mutex_unlock(&m);
    return NOERROR;
}

/* The device volume (low word left, high word right) is kept; the bytes written are not scaled. */
EXPORT uint32_t waveOutGetVolume(HANDLE hv, uint32_t *vol)
{
    if ((uintptr_t)hv != 0 && !dev_of(hv)) return INVALHANDLE;
    if (!vol) return INVALPARAM;
    *vol = volume;
    return NOERROR;
}

EXPORT uint32_t waveOutSetVolume(HANDLE hv, uint32_t vol)
{
    if ((uintptr_t)hv != 0 && !dev_of(hv)) return INVALHANDLE;
    volume = vol;
    return NOERROR;
}
