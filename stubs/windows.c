/*
 * Stand-in for the Windows functions that Ralletor's DllImports call (user32, kernel32,
 * advapi32, winmm). Windows is not on these machines: this file is built with gcc into
 * libuser32.so, libkernel32.so, libadvapi32.so and libwinmm.so, which Mono finds through
 * LD_LIBRARY_PATH. Exit, power and lock requests are reported on standard error and, when
 * RALLETOR_STUB_LOG names a file, appended there; nothing is shut down. The mixer keeps a
 * left and right volume and a mute flag in memory; hotkeys are kept in a table.
 */
#include <stdarg.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

typedef int BOOL;
typedef uint32_t DWORD;
typedef void *HANDLE;

static void report(const char *fmt, ...)
{
    va_list ap;
    const char *path = getenv("RALLETOR_STUB_LOG");
    FILE *log = path ? fopen(path, "a") : NULL;
    va_start(ap, fmt);
    fprintf(stderr, "[windows stub] ");
    vfprintf(stderr, fmt, ap);
    fputc('\n', stderr);
    va_end(ap);
    if (log) {
        va_start(ap, fmt);
        vfprintf(log, fmt, ap);
        fputc('\n', log);
        va_end(ap);
        fclose(log);
    }
}

/* ---- user32: exit, lock, hotkeys ---- */

BOOL ExitWindowsEx(DWORD flags, DWORD reason)
{
    static const char *modes[] = { "logoff", "shutdown", "reboot" };
    report("ExitWindowsEx %s flags=0x%x force=%d reason=0x%x",
           (flags & 3) < 3 ? modes[flags & 3] : "?", flags, (flags & 4) != 0, reason);
    return 1;
}

BOOL LockWorkStation(void)
{
    report("LockWorkStation");
    return 1;
}

#define MAX_HOTKEYS 256
static struct { HANDLE hwnd; int id; DWORD mods; DWORD vk; int used; } hotkeys[MAX_HOTKEYS];

BOOL RegisterHotKey(HANDLE hwnd, int id, DWORD mods, DWORD vk)
{
    int i, free_slot = -1;
    for (i = 0; i < MAX_HOTKEYS; i++) {
        if (!hotkeys[i].used) {
            if (free_slot < 0) free_slot = i;
        } else if (hotkeys[i].mods == mods && hotkeys[i].vk == vk) {
            return 0; /* the keystroke is already registered */
        }
    }
    if (free_slot < 0) return 0;
    hotkeys[free_slot].hwnd = hwnd;
    hotkeys[free_slot].id = id;
    hotkeys[free_slot].mods = mods;
    hotkeys[free_slot].vk = vk;
    hotkeys[free_slot].used = 1;
    return 1;
}

BOOL UnregisterHotKey(HANDLE hwnd, int id)
{
    int i;
    for (i = 0; i < MAX_HOTKEYS; i++) {
        if (hotkeys[i].used && hotkeys[i].hwnd == hwnd && hotkeys[i].id == id) {
            hotkeys[i].used = 0;
            return 1;
        }
    }
    return 0;
}

/* ---- kernel32 / advapi32: process token, privilege, power ---- */

HANDLE GetCurrentProcess(void) { return (HANDLE)(intptr_t)-1; }
BOOL CloseHandle(HANDLE h) { (void)h; return 1; }

BOOL SetSystemPowerState(BOOL suspend, BOOL force)
{
    report("SetSystemPowerState %s force=%d", suspend ? "suspend" : "hibernate", force != 0);
    return 1;
}

BOOL OpenProcessToken(HANDLE process, DWORD access, HANDLE *token)
{
    (void)process; (void)access;
    *token = (HANDLE)(intptr_t)4;
    return 1;
}

BOOL LookupPrivilegeValueA(const char *system, const char *name, int64_t *luid)
{
    (void)system;
    if (strcmp(name, "SeShutdownPrivilege") != 0) return 0;
    *luid = 19; /* SE_SHUTDOWN_PRIVILEGE */
    return 1;
}

BOOL AdjustTokenPrivileges(HANDLE token, BOOL disable_all, void *state, DWORD len, void *prev, DWORD *ret_len)
{
    (void)token; (void)disable_all; (void)state; (void)len; (void)prev; (void)ret_len;
    return 1;
}

/* ---- winmm: one mixer with the speakers' master volume and mute ---- */

#pragma pack(push, 1)
typedef struct {
    DWORD cbStruct, dwDestination, dwSource, dwLineID, fdwLine;
    uintptr_t dwUser;
    DWORD dwComponentType, cChannels, cConnections, cControls;
    char szShortName[16], szName[64];
    DWORD dwType, dwDeviceID;
    uint16_t wMid, wPid;
    DWORD vDriverVersion;
    char szPname[32];
} MIXERLINEA;

typedef struct {
    DWORD cbStruct, dwControlID, dwControlType, fdwControl, cMultipleItems;
    char szShortName[16], szName[64];
    int32_t lMinimum, lMaximum;
    DWORD reserved[4];
    DWORD metrics[6];
} MIXERCONTROLA;

typedef struct {
    DWORD cbStruct, dwLineID, dwControlType, cControls, cbmxctrl;
    MIXERCONTROLA *pamxctrl;
} MIXERLINECONTROLSA;

typedef struct {
    DWORD cbStruct, dwControlID, cChannels;
    void *hwndOwner;
    DWORD cbDetails;
    int32_t *paDetails;
} MIXERCONTROLDETAILS;
#pragma pack(pop)

#define MMSYSERR_INVALHANDLE 5
#define MMSYSERR_INVALPARAM 11
#define MIXERR_INVALLINE 1024
#define MIXERR_INVALCONTROL 1025
#define SPEAKERS 4
#define VOLUME_TYPE 0x50030001u
#define MUTE_TYPE 0x20010002u
#define VOLUME_ID 1
#define MUTE_ID 2
#define MIXER_HANDLE ((HANDLE)(intptr_t)0x10)

static int32_t volume[2] = { 32768, 32768 };
static int32_t muted;

int mixerOpen(HANDLE *hmx, unsigned id, void *callback, void *instance, DWORD flags)
{
    (void)callback; (void)instance; (void)flags;
    if (id != 0) return 2; /* MMSYSERR_BADDEVICEID */
    *hmx = MIXER_HANDLE;
    return 0;
}

int mixerClose(HANDLE hmx) { return hmx == MIXER_HANDLE ? 0 : MMSYSERR_INVALHANDLE; }

int mixerGetLineInfoA(HANDLE hmx, MIXERLINEA *line, DWORD flags)
{
    if (hmx != MIXER_HANDLE) return MMSYSERR_INVALHANDLE;
    if ((flags & 0xf) != 3 || line->dwComponentType != SPEAKERS) return MIXERR_INVALLINE;
    line->dwLineID = 0xffff0000u;
    line->cChannels = 2;
    line->cControls = 2;
    strcpy(line->szShortName, "Speakers");
    strcpy(line->szName, "Speakers");
    return 0;
}

int mixerGetLineControlsA(HANDLE hmx, MIXERLINECONTROLSA *lc, DWORD flags)
{
    MIXERCONTROLA *c = lc->pamxctrl;
    if (hmx != MIXER_HANDLE) return MMSYSERR_INVALHANDLE;
    if ((flags & 0xf) != 2 || lc->dwLineID != 0xffff0000u) return MIXERR_INVALLINE;
    memset(c, 0, sizeof *c);
    c->cbStruct = sizeof *c;
    c->dwControlType = lc->dwControlType;
    if (lc->dwControlType == VOLUME_TYPE) {
        c->dwControlID = VOLUME_ID;
        c->lMaximum = 65535;
        strcpy(c->szName, "Master Volume");
    } else if (lc->dwControlType == MUTE_TYPE) {
        c->dwControlID = MUTE_ID;
        c->lMaximum = 1;
        strcpy(c->szName, "Master Mute");
    } else {
        return MIXERR_INVALCONTROL;
    }
    return 0;
}

static int details(HANDLE hmx, MIXERCONTROLDETAILS *d, int set)
{
    DWORD i;
    if (hmx != MIXER_HANDLE) return MMSYSERR_INVALHANDLE;
    if (d->cbDetails != 4 || d->cChannels < 1) return MMSYSERR_INVALPARAM;
    if (d->dwControlID == VOLUME_ID) {
        if (d->cChannels > 2) return MMSYSERR_INVALPARAM;
        for (i = 0; i < 2; i++) {
            DWORD ch = d->cChannels == 1 ? 0 : i;
            if (set) volume[i] = d->paDetails[ch] < 0 ? 0 : d->paDetails[ch] > 65535 ? 65535 : d->paDetails[ch];
            else if (i < d->cChannels) d->paDetails[i] = volume[i];
        }
    } else if (d->dwControlID == MUTE_ID) {
        if (set) muted = d->paDetails[0] != 0;
        else d->paDetails[0] = muted;
    } else {
        return MIXERR_INVALCONTROL;
    }
    return 0;
}

int mixerGetControlDetailsA(HANDLE hmx, MIXERCONTROLDETAILS *d, DWORD flags) { (void)flags; return details(hmx, d, 0); }
int mixerSetControlDetails(HANDLE hmx, MIXERCONTROLDETAILS *d, DWORD flags) { (void)flags; return details(hmx, d, 1); }
