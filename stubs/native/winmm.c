/* Stand-in for winmm.dll, written from this program's calls (MultiMediaTimer.vb, csMusicLibrary.vb).
   timeGetTime gives monotonic milliseconds; the timer period needs no setting here.
   mciSendStringA keeps open/play/stop/close/status-mode state per alias; a sound device is a
   device, so a played file is reported on standard error and "plays" for the length of the WAV
   data (0 ms for files whose length it cannot read). */
#include <stdio.h>
#include <string.h>
#include <stdint.h>
#include <time.h>

static int64_t now_ms(void)
{
    struct timespec t;
    clock_gettime(CLOCK_MONOTONIC, &t);
    return (int64_t)t.tv_sec * 1000 + t.tv_nsec / 1000000;
}

uint32_t timeGetTime(void) { return (uint32_t)now_ms(); }
uint32_t timeBeginPeriod(uint32_t p) { (void)p; return 0; }
uint32_t timeEndPeriod(uint32_t p) { (void)p; return 0; }

/* Length in ms of a RIFF/WAVE file's data chunk, 0 when unknown. */
static int64_t wav_ms(const char *path)
{
    unsigned char h[8];
    uint32_t rate = 0, size;
    int64_t ms = 0;
    FILE *f = fopen(path, "rb");
    if (!f) return -1;
    if (fread(h, 1, 4, f) == 4 && !memcmp(h, "RIFF", 4) && !fseek(f, 12, SEEK_SET)) {
        while (fread(h, 1, 8, f) == 8) {
            size = h[4] | h[5] << 8 | h[6] << 16 | (uint32_t)h[7] << 24;
            if (!memcmp(h, "fmt ", 4) && size >= 12) {
                unsigned char fm[12];
                if (fread(fm, 1, 12, f) != 12) break;
                rate = fm[8] | fm[9] << 8 | fm[10] << 16 | (uint32_t)fm[11] << 24;
                size -= 12;
            } else if (!memcmp(h, "data", 4)) {
                if (rate) ms = (int64_t)size * 1000 / rate;
                break;
            }
            if (fseek(f, size + (size & 1), SEEK_CUR)) break;
        }
    }
    fclose(f);
    return ms;
}

#define MCIERR_INVALID_DEVICE_NAME 263
#define MCIERR_UNRECOGNIZED_COMMAND 261
#define MCIERR_FILE_NOT_FOUND 275

static struct { char alias[64], file[1024]; int64_t length, until; int open; } dev[8];

static int find(const char *alias)
{
    for (int i = 0; i < 8; i++) if (dev[i].open && !strcmp(dev[i].alias, alias)) return i;
    return -1;
}

static void answer(char *ret, uint32_t len, const char *s)
{
    size_t n = strlen(s) < len ? strlen(s) : len - 1;
    if (!ret || !len) return;
    memcpy(ret, s, n); /* no padding: the caller's string may be shorter than len */
    ret[n] = 0;
}

uint32_t mciSendStringA(const char *cmd, char *ret, uint32_t len, int32_t hwnd)
{
    char verb[16] = "", name[1024] = "", alias[64] = "", what[16] = "";
    const char *p;
    int d;
    (void)hwnd;
    if (sscanf(cmd, "%15s", verb) != 1) return MCIERR_UNRECOGNIZED_COMMAND;
    if (!strcmp(verb, "open")) {
        p = cmd + 4;
        while (*p == ' ') p++;
        if (*p == '"' ? sscanf(p + 1, "%1023[^\"]\" alias %63s", name, alias) != 2
                      : sscanf(p, "%1023s alias %63s", name, alias) != 2)
            return MCIERR_UNRECOGNIZED_COMMAND;
        if (find(alias) >= 0) return MCIERR_INVALID_DEVICE_NAME;
        for (d = 0; d < 8 && dev[d].open; d++) ;
        if (d == 8) return MCIERR_INVALID_DEVICE_NAME;
        if ((dev[d].length = wav_ms(name)) < 0) return MCIERR_FILE_NOT_FOUND;
        strcpy(dev[d].alias, alias);
        strcpy(dev[d].file, name);
        dev[d].until = 0;
        dev[d].open = 1;
        return 0;
    }
    if (sscanf(cmd, "%*s %63s %15s", alias, what) < 1 || (d = find(alias)) < 0)
        return MCIERR_INVALID_DEVICE_NAME;
    if (!strcmp(verb, "play")) {
        dev[d].until = now_ms() + dev[d].length;
        fprintf(stderr, "winmm: playing %s (%lld ms)\n", dev[d].file, (long long)dev[d].length);
    } else if (!strcmp(verb, "stop")) {
        dev[d].until = 0;
    } else if (!strcmp(verb, "close")) {
        dev[d].open = 0;
    } else if (!strcmp(verb, "status") && !strcmp(what, "mode")) {
        answer(ret, len, now_ms() < dev[d].until ? "playing" : "stopped");
    } else {
        return MCIERR_UNRECOGNIZED_COMMAND;
    }
    return 0;
}
