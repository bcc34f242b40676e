/* Stand-in for the phone's system library, coredll.dll. Only the functions that the program
   reaches, each doing its work on this machine. Built by the build as libcoredll.so and mapped
   with Mono's dllmap (coredll.config). Settings, from the environment:
     COREDLL_DPI   the screen's DPI (96 when unset)
     COREDLL_LOG   a file where CreateProcess and SetSystemTime record what they were asked
     PHONE_ROOT    the folder that holds the stand-in phone's own folders (Windows\Start Menu) */
#include <stdarg.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/statvfs.h>
#include <sys/sysinfo.h>

#define LOGPIXELSX 88
#define SPI_GETOEMINFO 258

typedef struct {
    uint32_t dwLength, dwMemoryLoad, dwTotalPhys, dwAvailPhys;
    uint32_t dwTotalPageFile, dwAvailPageFile, dwTotalVirtual, dwAvailVirtual;
} MEMORYSTATUS;

typedef struct {
    uint8_t ACLineStatus, BatteryFlag, BatteryLifePercent, Reserved1;
    uint32_t BatteryLifeTime, BatteryFullLifeTime;
    uint8_t Reserved2, BackupBatteryFlag, BackupBatteryLifePercent, Reserved3;
    uint32_t BackupBatteryLifeTime, BackupBatteryFullLifeTime;
    uint32_t BatteryVoltage, BatteryCurrent, BatteryAverageCurrent, BatteryAverageInterval;
    uint32_t BatterymAHourConsumed, BatteryTemperature, BackupBatteryVoltage;
    uint8_t BatteryChemistry;
} SYSTEM_POWER_STATUS_EX2;

typedef struct {
    uint16_t wYear, wMonth, wDayOfWeek, wDay, wHour, wMinute, wSecond, wMilliseconds;
} SYSTEMTIME;

static void record(const char *fmt, ...)
{
    const char *log = getenv("COREDLL_LOG");
    FILE *f;
    va_list ap;
    if (log == NULL || (f = fopen(log, "a")) == NULL)
        return;
    va_start(ap, fmt);
    vfprintf(f, fmt, ap);
    va_end(ap);
    fputc('\n', f);
    fclose(f);
}

/* The phone's paths use backslashes; this machine's use slashes. */
static void unix_path(char *out, size_t size, const char *phone_path)
{
    char *p;
    snprintf(out, size, "%s", phone_path);
    for (p = out; *p; p++)
        if (*p == '\\')
            *p = '/';
}

static uint32_t clamp32(unsigned long long bytes)
{
    return bytes > UINT32_MAX ? UINT32_MAX : (uint32_t)bytes;
}

static int read_int(const char *file, int fallback)
{
    FILE *f = fopen(file, "r");
    int n = fallback;
    if (f != NULL) {
        if (fscanf(f, "%d", &n) != 1)
            n = fallback;
        fclose(f);
    }
    return n;
}

int GetDC(int hwnd) { return 1; }

int ReleaseDC(int hwnd, int hdc) { return 1; }

int GetDeviceCaps(int hdc, int index)
{
    const char *dpi = getenv("COREDLL_DPI");
    if (index != LOGPIXELSX)
        return 0;
    return dpi != NULL ? atoi(dpi) : 96;
}

/* Nothing is started here: the program and its command line are recorded. */
int CreateProcess(const char *image, const char *cmdline, int a, int b, int c, int d, int e,
                  int f, int si, int pi)
{
    record("CreateProcess\t%s\t%s", image, cmdline != NULL ? cmdline : "");
    return 1;
}

/* This machine's clock is never changed: the time given is recorded. */
int SetSystemTime(const SYSTEMTIME *st)
{
    record("SetSystemTime\t%04u-%02u-%02u %02u:%02u:%02u", st->wYear, st->wMonth, st->wDay,
           st->wHour, st->wMinute, st->wSecond);
    return 1;
}

void GlobalMemoryStatus(MEMORYSTATUS *ms)
{
    struct sysinfo si;
    memset(ms, 0, sizeof *ms);
    ms->dwLength = sizeof *ms;
    if (sysinfo(&si) != 0)
        return;
    ms->dwTotalPhys = clamp32((unsigned long long)si.totalram * si.mem_unit);
    ms->dwAvailPhys = clamp32((unsigned long long)si.freeram * si.mem_unit);
    ms->dwTotalPageFile = clamp32((unsigned long long)si.totalswap * si.mem_unit);
    ms->dwAvailPageFile = clamp32((unsigned long long)si.freeswap * si.mem_unit);
    if (si.totalram > 0)
        ms->dwMemoryLoad = (uint32_t)(100 - (100ULL * si.freeram / si.totalram));
}

/* An empty folder is the phone's root. */
int GetDiskFreeSpaceEx(const char *dir, uint64_t *free_caller, uint64_t *total, uint64_t *total_free)
{
    char path[1024];
    struct statvfs sv;
    unix_path(path, sizeof path, dir != NULL && *dir ? dir : "/");
    if (statvfs(path, &sv) != 0)
        return 0;
    *free_caller = (uint64_t)sv.f_bavail * sv.f_frsize;
    *total = (uint64_t)sv.f_blocks * sv.f_frsize;
    *total_free = (uint64_t)sv.f_bfree * sv.f_frsize;
    return 1;
}

/* AC on and no battery, unless this machine reports its own. */
uint32_t GetSystemPowerStatusEx2(SYSTEM_POWER_STATUS_EX2 *ps, uint32_t len, int update)
{
    int percent = read_int("/sys/class/power_supply/BAT0/capacity", -1);
    memset(ps, 0, len < sizeof *ps ? len : sizeof *ps);
    ps->ACLineStatus = (uint8_t)read_int("/sys/class/power_supply/AC/online", 1);
    ps->BatteryFlag = percent < 0 ? 128 : 0;
    ps->BatteryLifePercent = percent < 0 ? 255 : (uint8_t)percent;
    ps->BatteryLifeTime = ps->BatteryFullLifeTime = UINT32_MAX;
    ps->BackupBatteryFlag = 128;
    ps->BackupBatteryLifePercent = 255;
    ps->BackupBatteryLifeTime = ps->BackupBatteryFullLifeTime = UINT32_MAX;
    return sizeof *ps;
}

int SystemParametersInfo(int action, int param, char *pv, int winini)
{
    FILE *f;
    if (action != SPI_GETOEMINFO || pv == NULL || param <= 0)
        return 0;
    pv[0] = '\0';
    f = fopen("/sys/class/dmi/id/sys_vendor", "r");
    if (f != NULL) {
        if (fgets(pv, param, f) != NULL)
            pv[strcspn(pv, "\n")] = '\0';
        fclose(f);
    }
    return 1;
}

/* The program's SpecialFolder values, as the phone names those folders. */
int SHGetSpecialFolderPath(void *hwnd, char *path, int folder, int create)
{
    static const struct { int id; const char *name; } folders[] = {
        {26, "Application Data"}, {16, "Windows/Desktop"}, {6, "Windows/Favorites"},
        {20, "Windows/Fonts"}, {5, "My Documents"}, {38, "Program Files"},
        {2, "Windows/Start Menu/Programs"}, {8, "Windows/Recent"}, {11, "Windows/Start Menu"},
        {7, "Windows/StartUp"}, {36, "Windows"}};
    const char *root = getenv("PHONE_ROOT");
    size_t i;
    for (i = 0; i < sizeof folders / sizeof folders[0]; i++)
        if (folders[i].id == folder) {
            snprintf(path, 260, "%s/%s", root != NULL ? root : "", folders[i].name);
            return 1;
        }
    return 0;
}
