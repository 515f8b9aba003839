/*
 * Stand-in for the Windows sound device (winmm.dll wave-in/wave-out) and the kernel32 event
 * functions the capture code waits on, for running the program on Linux under Mono.
 * Built as libwinmm.so and copied as libkernel32.so beside the program; Mono loads
 * lib<name>.so from the assembly folder for DllImport("winmm.dll") / ("kernel32.dll").
 *
 * Capture: one device ("Stub Line In"). Queued buffers are filled in FIFO order, paced in real
 * time (buffer length / bytes per second), from the 16-bit PCM WAV named by WINMM_STUB_WAV
 * (looped; channel count adapted, no resampling) or, without it, from a sine of
 * WINMM_STUB_TONE Hz (default 1000) at -6 dBFS. A filled buffer gets dwBytesRecorded and
 * WHDR_DONE, then the CALLBACK_EVENT event is set or the CALLBACK_FUNCTION proc is called.
 * Playback: one device ("Stub Speakers"). Each waveOutWrite appends its bytes (raw PCM in the
 * opened format) to the file named by WINMM_STUB_OUT; a buffer stays queued for its play time,
 * then a thread marks it WHDR_DONE, as the device does.
 * WINMM_STUB_NDEVS / WINMM_STUB_NAME set the capture device count and name, WINMM_STUB_OUT_NDEVS
 * the playback device count (1; with 0, opening playback fails as with no sound card).
 *
 * Record layouts follow the program's declarations (x64): WAVEFORMATEX 16 bytes without cbSize,
 * WAVEHDR 48 bytes, WAVEINCAPSA 48 bytes; DWORD/UINT are 32-bit.
 */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <math.h>
#include <pthread.h>
#include <time.h>
#include <errno.h>

#define MMSYSERR_NOERROR 0
#define MMSYSERR_ERROR 1
#define MMSYSERR_BADDEVICEID 2
#define MMSYSERR_ALLOCATED 4
#define MMSYSERR_INVALHANDLE 5
#define MMSYSERR_NOMEM 7
#define MMSYSERR_INVALPARAM 11
#define WAVERR_BADFORMAT 32
#define WAVERR_STILLPLAYING 33
#define WAVERR_UNPREPARED 34

#define WHDR_DONE 0x1
#define WHDR_PREPARED 0x2
#define WHDR_INQUEUE 0x10

#define WAVE_FORMAT_QUERY 0x1
#define CALLBACK_TYPEMASK 0x70000
#define CALLBACK_FUNCTION 0x30000
#define CALLBACK_EVENT 0x50000
#define WIM_OPEN 0x3BE
#define WIM_CLOSE 0x3BF
#define WIM_DATA 0x3C0

#define WAIT_OBJECT_0 0
#define WAIT_TIMEOUT 0x102
#define INFINITE 0xFFFFFFFFu

#pragma pack(push, 1)
typedef struct {
    uint16_t wFormatTag;
    uint16_t nChannels;
    uint32_t nSamplesPerSec;
    uint32_t nAvgBytesPerSec;
    uint16_t nBlockAlign;
    uint16_t wBitsPerSample;
} WAVEFORMAT16;
#pragma pack(pop)

typedef struct wavehdr {
    char *lpData;
    uint32_t dwBufferLength;
    uint32_t dwBytesRecorded;
    uintptr_t dwUser;
    uint32_t dwFlags;
    uint32_t dwLoops;
    struct wavehdr *lpNext;
    uint32_t reserved;
} WAVEHDR;

typedef struct {
    uint16_t wMid, wPid;
    uint32_t vDriverVersion;
    char szPname[32];
    uint32_t dwFormats;
    uint16_t wChannels, wReserved1;
} WAVEINCAPSA;

typedef struct {
    uint16_t wMid, wPid;
    uint32_t vDriverVersion;
    uint16_t szPname[32];
    uint32_t dwFormats;
    uint16_t wChannels, wReserved1;
} WAVEINCAPSW;

typedef struct {
    uint16_t wMid, wPid;
    uint32_t vDriverVersion;
    char szPname[32];
    uint32_t dwFormats;
    uint16_t wChannels, wReserved1;
    uint32_t dwSupport;
} WAVEOUTCAPSA;

typedef void (*WAVEINPROC)(void *h, uint32_t msg, uint32_t inst, WAVEHDR *hdr, uintptr_t p2);

/* ---------------------------------------------------------------- kernel32 events */

#define EVENT_MAGIC 0x45564e54u
typedef struct {
    uint32_t magic;
    int manual, signaled;
    pthread_mutex_t mu;
    pthread_cond_t cv;
} EVENT;

static void *create_event(int manual, int initial)
{
    EVENT *e = calloc(1, sizeof *e);
    if (!e) return NULL;
    e->magic = EVENT_MAGIC;
    e->manual = manual != 0;
    e->signaled = initial != 0;
    pthread_mutex_init(&e->mu, NULL);
    pthread_condattr_t ca;
    pthread_condattr_init(&ca);
    pthread_condattr_setclock(&ca, CLOCK_MONOTONIC);
    pthread_cond_init(&e->cv, &ca);
    pthread_condattr_destroy(&ca);
    return e;
}

void *CreateEventA(void *attr, int manual, int initial, const char *name) { (void)attr; (void)name; return create_event(manual, initial); }
void *CreateEventW(void *attr, int manual, int initial, const uint16_t *name) { (void)attr; (void)name; return create_event(manual, initial); }

int SetEvent(void *h)
{
    EVENT *e = h;
    if (!e || e->magic != EVENT_MAGIC) return 0;
    pthread_mutex_lock(&e->mu);
    e->signaled = 1;
    if (e->manual) pthread_cond_broadcast(&e->cv); else pthread_cond_signal(&e->cv);
    pthread_mutex_unlock(&e->mu);
    return 1;
}

int ResetEvent(void *h)
{
    EVENT *e = h;
    if (!e || e->magic != EVENT_MAGIC) return 0;
    pthread_mutex_lock(&e->mu);
    e->signaled = 0;
    pthread_mutex_unlock(&e->mu);
    return 1;
}

uint32_t WaitForSingleObject(void *h, uint32_t ms)
{
    EVENT *e = h;
    if (!e || e->magic != EVENT_MAGIC) return 0xFFFFFFFFu; /* WAIT_FAILED */
    struct timespec dl;
    clock_gettime(CLOCK_MONOTONIC, &dl);
    dl.tv_sec += ms / 1000;
    dl.tv_nsec += (long)(ms % 1000) * 1000000L;
    if (dl.tv_nsec >= 1000000000L) { dl.tv_sec++; dl.tv_nsec -= 1000000000L; }
    uint32_t r = WAIT_OBJECT_0;
    pthread_mutex_lock(&e->mu);
    while (!e->signaled) {
        if (ms == INFINITE) pthread_cond_wait(&e->cv, &e->mu);
        else if (pthread_cond_timedwait(&e->cv, &e->mu, &dl) == ETIMEDOUT) { r = WAIT_TIMEOUT; break; }
    }
    if (r == WAIT_OBJECT_0 && !e->manual) e->signaled = 0;
    pthread_mutex_unlock(&e->mu);
    return r;
}

int CloseHandle(void *h)
{
    EVENT *e = h;
    if (!e || e->magic != EVENT_MAGIC) return 0;
    e->magic = 0;
    pthread_cond_destroy(&e->cv);
    pthread_mutex_destroy(&e->mu);
    free(e);
    return 1;
}

/* ---------------------------------------------------------------- helpers */

static double now_s(void)
{
    struct timespec t;
    clock_gettime(CLOCK_MONOTONIC, &t);
    return t.tv_sec + t.tv_nsec / 1e9;
}

static void sleep_until(double t)
{
    double d = t - now_s();
    if (d <= 0) return;
    struct timespec ts = { (time_t)d, (long)((d - (time_t)d) * 1e9) };
    nanosleep(&ts, NULL);
}

static int env_int(const char *name, int def)
{
    const char *v = getenv(name);
    return (v && *v) ? atoi(v) : def;
}

static int format_ok(const WAVEFORMAT16 *f)
{
    return f && f->wFormatTag == 1 && f->wBitsPerSample == 16 && (f->nChannels == 1 || f->nChannels == 2)
        && f->nSamplesPerSec >= 1000 && f->nSamplesPerSec <= 192000;
}

/* Loads the 16-bit PCM data of a WAV file. Returns interleaved samples and sets channels/rate. */
static int16_t *load_wav(const char *path, int *channels, uint32_t *rate, size_t *frames)
{
    FILE *f = fopen(path, "rb");
    if (!f) return NULL;
    unsigned char h[12];
    int16_t *data = NULL;
    int ch = 0, bits = 0;
    if (fread(h, 1, 12, f) != 12 || memcmp(h, "RIFF", 4) || memcmp(h + 8, "WAVE", 4)) goto done;
    for (;;) {
        unsigned char c[8];
        if (fread(c, 1, 8, f) != 8) break;
        uint32_t len = c[4] | c[5] << 8 | c[6] << 16 | (uint32_t)c[7] << 24;
        if (!memcmp(c, "fmt ", 4)) {
            unsigned char fm[16];
            if (len < 16 || fread(fm, 1, 16, f) != 16) break;
            uint16_t tag = fm[0] | fm[1] << 8;
            ch = fm[2] | fm[3] << 8;
            *rate = fm[4] | fm[5] << 8 | fm[6] << 16 | (uint32_t)fm[7] << 24;
            bits = fm[14] | fm[15] << 8;
            if ((tag != 1 && tag != 0xFFFE) || bits != 16 || ch < 1) break;
            fseek(f, (long)(len - 16 + (len & 1)), SEEK_CUR);
        } else if (!memcmp(c, "data", 4) && ch > 0) {
            size_t n = len / (2 * ch);
            data = malloc(n * ch * 2 + 2);
            if (!data) break;
            n = fread(data, 2 * ch, n, f);
            if (n == 0) { free(data); data = NULL; break; }
            *frames = n;
            *channels = ch;
            break;
        } else {
            fseek(f, (long)(len + (len & 1)), SEEK_CUR);
        }
    }
done:
    fclose(f);
    return data;
}

/* ---------------------------------------------------------------- wave in */

#define MAXDEV 8
#define MAXQ 256

typedef struct {
    int used;
    uintptr_t serial;       /* handle = serial * 16 + slot + 1; never reused */
    WAVEFORMAT16 fmt;
    uint32_t flags, inst;
    uintptr_t callback;
    pthread_mutex_t mu;
    pthread_cond_t cv;
    WAVEHDR *queue[MAXQ];
    int qhead, qcount;
    int started, quit;
    pthread_t thread;
    int has_thread;
    int16_t *src;           /* source samples, src_ch interleaved */
    int src_ch;
    size_t src_frames, pos;
    double tone_hz, phase;
} WAVEIN;

static WAVEIN g_in[MAXDEV];
static pthread_mutex_t g_in_mu = PTHREAD_MUTEX_INITIALIZER;
static uintptr_t g_serial;

static WAVEIN *in_get(void *h)
{
    uintptr_t v = (uintptr_t)h, i = v % 16;
    if (i < 1 || i > MAXDEV || !g_in[i - 1].used || g_in[i - 1].serial != v / 16) return NULL;
    return &g_in[i - 1];
}

static void in_notify(WAVEIN *w, void *h, WAVEHDR *hdr)
{
    switch (w->flags & CALLBACK_TYPEMASK) {
    case CALLBACK_EVENT:
        SetEvent((void *)w->callback);
        break;
    case CALLBACK_FUNCTION:
        if (w->callback) ((WAVEINPROC)w->callback)(h, WIM_DATA, w->inst, hdr, 0);
        break;
    }
}

static void in_fill(WAVEIN *w, int16_t *out, size_t frames)
{
    int dc = w->fmt.nChannels;
    for (size_t i = 0; i < frames; i++) {
        int l, r;
        if (w->src) {
            const int16_t *s = w->src + w->pos * w->src_ch;
            l = s[0];
            r = w->src_ch > 1 ? s[1] : s[0];
            if (++w->pos >= w->src_frames) w->pos = 0;
        } else {
            l = r = (int)lrint(16384.0 * sin(w->phase));
            w->phase += 2 * M_PI * w->tone_hz / w->fmt.nSamplesPerSec;
            if (w->phase > 2 * M_PI) w->phase -= 2 * M_PI;
        }
        if (dc == 2) { out[2 * i] = (int16_t)l; out[2 * i + 1] = (int16_t)r; }
        else out[i] = (int16_t)((l + r) / 2);
    }
}

static void *in_thread(void *arg)
{
    WAVEIN *w = arg;
    void *h = (void *)(w->serial * 16 + (uintptr_t)(w - g_in) + 1);
    double clock = now_s();
    pthread_mutex_lock(&w->mu);
    for (;;) {
        while (!w->quit && (!w->started || w->qcount == 0)) {
            pthread_cond_wait(&w->cv, &w->mu);
            clock = now_s() > clock ? now_s() : clock;
        }
        if (w->quit) break;
        WAVEHDR *hdr = w->queue[w->qhead];
        size_t frames = hdr->dwBufferLength / w->fmt.nBlockAlign;
        double due = clock + (double)frames / w->fmt.nSamplesPerSec;
        pthread_mutex_unlock(&w->mu);
        sleep_until(due);
        pthread_mutex_lock(&w->mu);
        if (w->quit) break;
        /* A reset while waiting took the buffer back already. */
        if (!w->started || w->qcount == 0 || w->queue[w->qhead] != hdr) { clock = now_s(); continue; }
        in_fill(w, (int16_t *)hdr->lpData, frames);
        w->qhead = (w->qhead + 1) % MAXQ;
        w->qcount--;
        clock = due;
        hdr->dwBytesRecorded = (uint32_t)(frames * w->fmt.nBlockAlign);
        __atomic_store_n(&hdr->dwFlags, (hdr->dwFlags & ~WHDR_INQUEUE) | WHDR_DONE, __ATOMIC_RELEASE);
        pthread_mutex_unlock(&w->mu);
        in_notify(w, h, hdr);
        pthread_mutex_lock(&w->mu);
    }
    pthread_mutex_unlock(&w->mu);
    return NULL;
}

uint32_t waveInGetNumDevs(void) { return (uint32_t)env_int("WINMM_STUB_NDEVS", 1); }

static uint32_t in_caps_check(uint32_t id)
{
    if (id != 0xFFFFFFFFu && id >= waveInGetNumDevs()) return MMSYSERR_BADDEVICEID;
    return MMSYSERR_NOERROR;
}

uint32_t waveInGetDevCapsA(uint32_t id, WAVEINCAPSA *caps, uint32_t size)
{
    uint32_t r = in_caps_check(id);
    if (r) return r;
    if (!caps || size < sizeof *caps) return MMSYSERR_INVALPARAM;
    memset(caps, 0, sizeof *caps);
    const char *name = getenv("WINMM_STUB_NAME");
    snprintf(caps->szPname, sizeof caps->szPname, "%s", name && *name ? name : "Stub Line In");
    if (id != 0xFFFFFFFFu && id > 0) {
        size_t n = strlen(caps->szPname);
        snprintf(caps->szPname + (n > 27 ? 27 : n), 5, " %u", (id + 1) % 100);
    }
    caps->dwFormats = 0xFFFFF;
    caps->wChannels = 2;
    return MMSYSERR_NOERROR;
}

uint32_t waveInGetDevCaps(uint32_t id, WAVEINCAPSA *caps, uint32_t size) { return waveInGetDevCapsA(id, caps, size); }

uint32_t waveInGetDevCapsW(uint32_t id, WAVEINCAPSW *caps, uint32_t size)
{
    WAVEINCAPSA a;
    uint32_t r = waveInGetDevCapsA(id, &a, sizeof a);
    if (r) return r;
    if (!caps || size < sizeof *caps) return MMSYSERR_INVALPARAM;
    memset(caps, 0, sizeof *caps);
    for (int i = 0; i < 31 && a.szPname[i]; i++) caps->szPname[i] = (unsigned char)a.szPname[i];
    caps->dwFormats = a.dwFormats;
    caps->wChannels = a.wChannels;
    return MMSYSERR_NOERROR;
}

uint32_t waveInOpen(void **ph, uint32_t id, const WAVEFORMAT16 *fmt, uintptr_t callback, uint32_t inst, uint32_t flags)
{
    uint32_t r = in_caps_check(id);
    if (r) return r;
    if (!format_ok(fmt)) return WAVERR_BADFORMAT;
    if (flags & WAVE_FORMAT_QUERY) return MMSYSERR_NOERROR;
    if (!ph) return MMSYSERR_INVALPARAM;
    pthread_mutex_lock(&g_in_mu);
    int i;
    for (i = 0; i < MAXDEV && g_in[i].used; i++) ;
    if (i == MAXDEV) { pthread_mutex_unlock(&g_in_mu); return MMSYSERR_ALLOCATED; }
    WAVEIN *w = &g_in[i];
    memset(w, 0, sizeof *w);
    w->used = 1;
    w->serial = __atomic_add_fetch(&g_serial, 1, __ATOMIC_RELAXED);
    pthread_mutex_unlock(&g_in_mu);

    w->fmt = *fmt;
    w->fmt.nBlockAlign = (uint16_t)(fmt->nChannels * 2);
    w->flags = flags;
    w->inst = inst;
    w->callback = callback;
    const char *wav = getenv("WINMM_STUB_WAV");
    if (wav && *wav) {
        uint32_t rate = 0;
        w->src = load_wav(wav, &w->src_ch, &rate, &w->src_frames);
        if (!w->src) fprintf(stderr, "winmm stand-in: cannot read 16-bit PCM WAV %s, using a tone\n", wav);
        else if (rate != fmt->nSamplesPerSec)
            fprintf(stderr, "winmm stand-in: %s is %u Hz, device opened at %u Hz (not resampled)\n", wav, rate, fmt->nSamplesPerSec);
    }
    w->tone_hz = env_int("WINMM_STUB_TONE", 1000);
    pthread_mutex_init(&w->mu, NULL);
    pthread_cond_init(&w->cv, NULL);
    if (pthread_create(&w->thread, NULL, in_thread, w) == 0) w->has_thread = 1;
    *ph = (void *)(w->serial * 16 + (uintptr_t)i + 1);
    if ((flags & CALLBACK_TYPEMASK) == CALLBACK_FUNCTION && callback)
        ((WAVEINPROC)callback)(*ph, WIM_OPEN, inst, NULL, 0);
    return MMSYSERR_NOERROR;
}

uint32_t waveInPrepareHeader(void *h, WAVEHDR *hdr, uint32_t size)
{
    if (!in_get(h)) return MMSYSERR_INVALHANDLE;
    if (!hdr || size < sizeof *hdr || !hdr->lpData) return MMSYSERR_INVALPARAM;
    hdr->dwFlags = (hdr->dwFlags & ~(WHDR_DONE | WHDR_INQUEUE)) | WHDR_PREPARED;
    return MMSYSERR_NOERROR;
}

uint32_t waveInUnprepareHeader(void *h, WAVEHDR *hdr, uint32_t size)
{
    if (!in_get(h)) return MMSYSERR_INVALHANDLE;
    if (!hdr || size < sizeof *hdr) return MMSYSERR_INVALPARAM;
    if (__atomic_load_n(&hdr->dwFlags, __ATOMIC_ACQUIRE) & WHDR_INQUEUE) return WAVERR_STILLPLAYING;
    hdr->dwFlags &= ~WHDR_PREPARED;
    return MMSYSERR_NOERROR;
}

uint32_t waveInAddBuffer(void *h, WAVEHDR *hdr, uint32_t size)
{
    WAVEIN *w = in_get(h);
    if (!w) return MMSYSERR_INVALHANDLE;
    if (!hdr || size < sizeof *hdr) return MMSYSERR_INVALPARAM;
    if (!(hdr->dwFlags & WHDR_PREPARED)) return WAVERR_UNPREPARED;
    if (hdr->dwFlags & WHDR_INQUEUE) return WAVERR_STILLPLAYING;
    pthread_mutex_lock(&w->mu);
    if (w->qcount == MAXQ) { pthread_mutex_unlock(&w->mu); return MMSYSERR_NOMEM; }
    hdr->dwBytesRecorded = 0;
    __atomic_store_n(&hdr->dwFlags, (hdr->dwFlags & ~WHDR_DONE) | WHDR_INQUEUE, __ATOMIC_RELEASE);
    w->queue[(w->qhead + w->qcount) % MAXQ] = hdr;
    w->qcount++;
    pthread_cond_signal(&w->cv);
    pthread_mutex_unlock(&w->mu);
    return MMSYSERR_NOERROR;
}

uint32_t waveInStart(void *h)
{
    WAVEIN *w = in_get(h);
    if (!w) return MMSYSERR_INVALHANDLE;
    pthread_mutex_lock(&w->mu);
    w->started = 1;
    pthread_cond_signal(&w->cv);
    pthread_mutex_unlock(&w->mu);
    return MMSYSERR_NOERROR;
}

uint32_t waveInStop(void *h)
{
    WAVEIN *w = in_get(h);
    if (!w) return MMSYSERR_INVALHANDLE;
    pthread_mutex_lock(&w->mu);
    w->started = 0;
    pthread_mutex_unlock(&w->mu);
    return MMSYSERR_NOERROR;
}

/* Stops input and hands every queued buffer back as done (with nothing recorded). */
uint32_t waveInReset(void *h)
{
    WAVEIN *w = in_get(h);
    if (!w) return MMSYSERR_INVALHANDLE;
    pthread_mutex_lock(&w->mu);
    w->started = 0;
    while (w->qcount > 0) {
        WAVEHDR *hdr = w->queue[w->qhead];
        w->qhead = (w->qhead + 1) % MAXQ;
        w->qcount--;
        hdr->dwBytesRecorded = 0;
        __atomic_store_n(&hdr->dwFlags, (hdr->dwFlags & ~WHDR_INQUEUE) | WHDR_DONE, __ATOMIC_RELEASE);
        pthread_mutex_unlock(&w->mu);
        in_notify(w, h, hdr);
        pthread_mutex_lock(&w->mu);
    }
    pthread_mutex_unlock(&w->mu);
    return MMSYSERR_NOERROR;
}

uint32_t waveInClose(void *h)
{
    WAVEIN *w = in_get(h);
    if (!w) return MMSYSERR_INVALHANDLE;
    pthread_mutex_lock(&w->mu);
    if (w->qcount > 0) { pthread_mutex_unlock(&w->mu); return WAVERR_STILLPLAYING; }
    w->quit = 1;
    pthread_cond_signal(&w->cv);
    pthread_mutex_unlock(&w->mu);
    if (w->has_thread) pthread_join(w->thread, NULL);
    if ((w->flags & CALLBACK_TYPEMASK) == CALLBACK_FUNCTION && w->callback)
        ((WAVEINPROC)w->callback)(h, WIM_CLOSE, w->inst, NULL, 0);
    free(w->src);
    pthread_cond_destroy(&w->cv);
    pthread_mutex_destroy(&w->mu);
    pthread_mutex_lock(&g_in_mu);
    w->used = 0;
    pthread_mutex_unlock(&g_in_mu);
    return MMSYSERR_NOERROR;
}

/* ---------------------------------------------------------------- wave out */

typedef struct {
    int used;
    uintptr_t serial;
    WAVEFORMAT16 fmt;
    FILE *out;
    double opened, play_end;
    uintptr_t generation;   /* bumped by waveOutReset */
    WAVEHDR **queued;       /* written buffers not yet marked done */
    size_t nqueued, cap;
    pthread_t thread;
    int has_thread, quit;
    pthread_mutex_t mu;
} WAVEOUT;

static WAVEOUT g_out[MAXDEV];
static pthread_mutex_t g_out_mu = PTHREAD_MUTEX_INITIALIZER;

static WAVEOUT *out_get(void *h)
{
    uintptr_t v = (uintptr_t)h, i = v % 16;
    if (i < 1 || i > MAXDEV || !g_out[i - 1].used || g_out[i - 1].serial != v / 16) return NULL;
    return &g_out[i - 1];
}

/* A written buffer is "playing" until its end time, kept in ms since open in hdr->reserved
 * (a driver field), or until a reset; hdr->lpNext (also the driver's) holds the reset count. */
static void out_settle(WAVEOUT *o, WAVEHDR *hdr)
{
    if ((hdr->dwFlags & WHDR_INQUEUE) && ((uintptr_t)hdr->lpNext != o->generation || (now_s() - o->opened) * 1000.0 >= hdr->reserved))
        __atomic_store_n(&hdr->dwFlags, (hdr->dwFlags & ~WHDR_INQUEUE) | WHDR_DONE, __ATOMIC_RELEASE);
}

/* Marks the queued buffers whose play time has passed (or all, after a reset) done; called with
 * o->mu held. */
static void out_settle_all(WAVEOUT *o)
{
    size_t k = 0;
    for (size_t i = 0; i < o->nqueued; i++) {
        out_settle(o, o->queued[i]);
        if (o->queued[i]->dwFlags & WHDR_INQUEUE) o->queued[k++] = o->queued[i];
    }
    o->nqueued = k;
}

static void *out_thread(void *arg)
{
    WAVEOUT *o = arg;
    pthread_mutex_lock(&o->mu);
    while (!o->quit) {
        out_settle_all(o);
        pthread_mutex_unlock(&o->mu);
        sleep_until(now_s() + 0.005);
        pthread_mutex_lock(&o->mu);
    }
    pthread_mutex_unlock(&o->mu);
    return NULL;
}

uint32_t waveOutGetNumDevs(void) { return (uint32_t)env_int("WINMM_STUB_OUT_NDEVS", 1); }

uint32_t waveOutGetDevCapsA(uint32_t id, WAVEOUTCAPSA *caps, uint32_t size)
{
    if (id != 0xFFFFFFFFu && id >= 1) return MMSYSERR_BADDEVICEID;
    if (!caps || size < 48) return MMSYSERR_INVALPARAM;
    memset(caps, 0, size < sizeof *caps ? size : sizeof *caps);
    snprintf(caps->szPname, sizeof caps->szPname, "Stub Speakers");
    caps->dwFormats = 0xFFFFF;
    caps->wChannels = 2;
    return MMSYSERR_NOERROR;
}

uint32_t waveOutGetDevCaps(uint32_t id, WAVEOUTCAPSA *caps, uint32_t size) { return waveOutGetDevCapsA(id, caps, size); }

uint32_t waveOutOpen(void **ph, uint32_t id, const WAVEFORMAT16 *fmt, uintptr_t callback, uint32_t inst, uint32_t flags)
{
    (void)callback; (void)inst;
    if (id != 0xFFFFFFFFu && id >= 1) return MMSYSERR_BADDEVICEID;
    if (waveOutGetNumDevs() == 0) return MMSYSERR_BADDEVICEID;
    if (!format_ok(fmt)) return WAVERR_BADFORMAT;
    if (flags & WAVE_FORMAT_QUERY) return MMSYSERR_NOERROR;
    if (!ph) return MMSYSERR_INVALPARAM;
    pthread_mutex_lock(&g_out_mu);
    int i;
    for (i = 0; i < MAXDEV && g_out[i].used; i++) ;
    if (i == MAXDEV) { pthread_mutex_unlock(&g_out_mu); return MMSYSERR_ALLOCATED; }
    WAVEOUT *o = &g_out[i];
    memset(o, 0, sizeof *o);
    o->used = 1;
    o->serial = __atomic_add_fetch(&g_serial, 1, __ATOMIC_RELAXED);
    pthread_mutex_unlock(&g_out_mu);
    o->fmt = *fmt;
    o->fmt.nBlockAlign = (uint16_t)(fmt->nChannels * 2);
    const char *path = getenv("WINMM_STUB_OUT");
    if (path && *path) {
        o->out = fopen(path, "ab");
        if (!o->out) fprintf(stderr, "winmm stand-in: cannot open %s for playback output\n", path);
    }
    o->opened = o->play_end = now_s();
    pthread_mutex_init(&o->mu, NULL);
    if (pthread_create(&o->thread, NULL, out_thread, o) == 0) o->has_thread = 1;
    *ph = (void *)(o->serial * 16 + (uintptr_t)i + 1);
    return MMSYSERR_NOERROR;
}

uint32_t waveOutPrepareHeader(void *h, WAVEHDR *hdr, uint32_t size)
{
    if (!out_get(h)) return MMSYSERR_INVALHANDLE;
    if (!hdr || size < sizeof *hdr || !hdr->lpData) return MMSYSERR_INVALPARAM;
    hdr->dwFlags = (hdr->dwFlags & ~(WHDR_DONE | WHDR_INQUEUE)) | WHDR_PREPARED;
    return MMSYSERR_NOERROR;
}

uint32_t waveOutUnprepareHeader(void *h, WAVEHDR *hdr, uint32_t size)
{
    WAVEOUT *o = out_get(h);
    if (!o) return MMSYSERR_INVALHANDLE;
    if (!hdr || size < sizeof *hdr) return MMSYSERR_INVALPARAM;
    pthread_mutex_lock(&o->mu);
    out_settle(o, hdr);
    uint32_t r = MMSYSERR_NOERROR;
    if (hdr->dwFlags & WHDR_INQUEUE) r = WAVERR_STILLPLAYING;
    else hdr->dwFlags &= ~WHDR_PREPARED;
    pthread_mutex_unlock(&o->mu);
    return r;
}

uint32_t waveOutWrite(void *h, WAVEHDR *hdr, uint32_t size)
{
    WAVEOUT *o = out_get(h);
    if (!o) return MMSYSERR_INVALHANDLE;
    if (!hdr || size < sizeof *hdr) return MMSYSERR_INVALPARAM;
    if (!(hdr->dwFlags & WHDR_PREPARED)) return WAVERR_UNPREPARED;
    pthread_mutex_lock(&o->mu);
    out_settle(o, hdr);
    if (hdr->dwFlags & WHDR_INQUEUE) { pthread_mutex_unlock(&o->mu); return WAVERR_STILLPLAYING; }
    uint32_t len = hdr->dwBufferLength - hdr->dwBufferLength % o->fmt.nBlockAlign;
    if (o->out && len) {
        fwrite(hdr->lpData, 1, len, o->out);
        fflush(o->out);
    }
    double t = now_s();
    if (o->play_end < t) o->play_end = t;
    o->play_end += (double)len / o->fmt.nBlockAlign / o->fmt.nSamplesPerSec;
    hdr->reserved = (uint32_t)((o->play_end - o->opened) * 1000.0);
    hdr->lpNext = (WAVEHDR *)o->generation;
    __atomic_store_n(&hdr->dwFlags, (hdr->dwFlags & ~WHDR_DONE) | WHDR_INQUEUE, __ATOMIC_RELEASE);
    if (o->nqueued == o->cap) {
        size_t cap = o->cap ? o->cap * 2 : 64;
        WAVEHDR **q = realloc(o->queued, cap * sizeof *q);
        if (q) { o->queued = q; o->cap = cap; }
    }
    if (o->nqueued < o->cap) o->queued[o->nqueued++] = hdr;
    pthread_mutex_unlock(&o->mu);
    return MMSYSERR_NOERROR;
}

/* Stops playback: queued buffers count as done from now on. */
uint32_t waveOutReset(void *h)
{
    WAVEOUT *o = out_get(h);
    if (!o) return MMSYSERR_INVALHANDLE;
    pthread_mutex_lock(&o->mu);
    o->play_end = now_s();
    o->generation++;
    out_settle_all(o);
    pthread_mutex_unlock(&o->mu);
    return MMSYSERR_NOERROR;
}

uint32_t waveOutClose(void *h)
{
    WAVEOUT *o = out_get(h);
    if (!o) return MMSYSERR_INVALHANDLE;
    pthread_mutex_lock(&o->mu);
    o->quit = 1;
    pthread_mutex_unlock(&o->mu);
    if (o->has_thread) pthread_join(o->thread, NULL);
    free(o->queued);
    if (o->out) fclose(o->out);
    pthread_mutex_destroy(&o->mu);
    pthread_mutex_lock(&g_out_mu);
    o->used = 0;
    pthread_mutex_unlock(&g_out_mu);
    return MMSYSERR_NOERROR;
}
