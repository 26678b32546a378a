/* Stand-in for Windows CE's coredll, which no machine here has: the device is not rebuilt.
 * It exports the three functions that frmStopWatch declares and writes one line a call to
 * standard error with what it was given. */
#include <stdio.h>
#include <stdint.h>

typedef struct {
    int16_t wYear, wMonth, wDayOfWeek, wDay, wHour, wMinute, wSecond, wMilliseconds;
} SYSTEMTIME;

/* A null time clears the wake; a time that is no date (a zeroed one) is refused with FALSE,
 * and any wake already set is kept. Returns TRUE otherwise. */
int CeRunAppAtTime(const char *appName, const SYSTEMTIME *execTime)
{
    if (execTime == NULL)
        fprintf(stderr, "coredll: CeRunAppAtTime %s: wake cleared\n", appName);
    else if (execTime->wMonth < 1 || execTime->wMonth > 12 || execTime->wDay < 1) {
        fprintf(stderr, "coredll: CeRunAppAtTime %s: invalid time refused\n", appName);
        return 0;
    } else
        fprintf(stderr, "coredll: CeRunAppAtTime %s: wake at %04d-%02d-%02d %02d:%02d:%02d\n",
                appName, execTime->wYear, execTime->wMonth, execTime->wDay,
                execTime->wHour, execTime->wMinute, execTime->wSecond);
    return 1;
}

/* Returns ERROR_SUCCESS. */
int SetSystemPowerState(const char *state, int stateFlags, int options)
{
    fprintf(stderr, "coredll: SetSystemPowerState %s flags 0x%x options 0x%x\n",
            state && *state ? state : "(none)", stateFlags, options);
    return 0;
}

void SystemIdleTimerReset(void)
{
    fprintf(stderr, "coredll: SystemIdleTimerReset\n");
}
