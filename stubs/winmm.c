/*
 * Stand-in for Windows' winmm mciSendString, built as libwinmm.so for Mono, which maps
 * `Lib "winmm.dll"` to that name through LD_LIBRARY_PATH. It answers the MCI commands that
 * MediaPlayer.vb sends for the alias music: open "path" alias music, status music length|position,
 * play, pause, stop, seek music to start|end|N, close. The length comes from the MP3 through
 * libmpg123. There is no sound device here, so playing is a clock: the position advances with
 * time while playing and stops at the length; pause, stop and seek hold it.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>
#include <mpg123.h>
#include "monostr.h"

#define MCIERR_INVALID_DEVICE_NAME 263
#define MCIERR_FILE_NOT_FOUND 275
#define MCIERR_UNRECOGNIZED_COMMAND 261

static int opened, playing;
static long length, base;     /* milliseconds; base is the position when play last started */
static double started;

static double now(void)
{
    struct timespec t;
    clock_gettime(CLOCK_MONOTONIC, &t);
    return t.tv_sec * 1000.0 + t.tv_nsec / 1e6;
}

static long position(void)
{
    if (!playing) return base;
    long p = base + (long)(now() - started);
    if (p >= length) playing = 0, base = p = length;
    return p;
}

static long mp3_length(const char *file)
{
    long ms = -1, rate;
    int channels, encoding;
    mpg123_init();
    mpg123_handle *h = mpg123_new(NULL, NULL);
    if (h && mpg123_open(h, file) == MPG123_OK) {
        mpg123_scan(h);
        off_t samples = mpg123_length(h);
        if (mpg123_getformat(h, &rate, &channels, &encoding) == MPG123_OK && samples >= 0 && rate > 0)
            ms = (long)(samples * 1000 / rate);
        mpg123_close(h);
    }
    mpg123_delete(h);
    return ms;
}

static int command(const char *cmd, char *ret, int size)
{
    char path[4096];
    long n;
    if (sscanf(cmd, "open \"%4095[^\"]\" alias music", path) == 1) {
        char *p = path_of(path);
        n = mp3_length(p);
        free(p);
        if (n < 0) return MCIERR_FILE_NOT_FOUND;
        opened = 1, playing = 0, length = n, base = 0;
        return 0;
    }
    if (!opened || strncmp(cmd + strcspn(cmd, " "), " music", 6)) return MCIERR_INVALID_DEVICE_NAME;
    if (!strcmp(cmd, "status music length") || !strcmp(cmd, "status music position")) {
        if (size > 0) snprintf(ret, (size_t)size, "%ld", cmd[13] == 'l' ? length : position());
    } else if (!strcmp(cmd, "play music")) {
        playing = 1, started = now();
    } else if (!strcmp(cmd, "pause music") || !strcmp(cmd, "stop music")) {
        base = position(), playing = 0;
    } else if (!strcmp(cmd, "seek music to start")) {
        base = 0, playing = 0;
    } else if (!strcmp(cmd, "seek music to end")) {
        base = length, playing = 0;
    } else if (sscanf(cmd, "seek music to %ld", &n) == 1) {
        base = n < 0 ? 0 : n > length ? length : n, playing = 0;
    } else if (!strcmp(cmd, "close music")) {
        opened = playing = 0;
    } else {
        return MCIERR_UNRECOGNIZED_COMMAND;
    }
    return 0;
}

int mciSendString(char *cmd, char *ret, int size, int callback)
{
    (void)callback;
    int r = command(cmd, ret, size);
    settle(cmd);
    return r;
}
