/*
 * Stand-in for user32.dll's SystemParametersInfo (the Windows desktop), which this machine lacks.
 * part.exe.config maps user32.dll to this library under Mono. It changes nothing: it writes what it
 * was handed as one line "SystemParametersInfo <uAction> <uParam> <lpvParam> <fuWinIni>", appended
 * to the file named by $STUB_LOG, or to standard output when STUB_LOG is not set, and returns TRUE.
 * Build: gcc -shared -fPIC -o libuser32stub.so user32stub.c
 */
#include <stdio.h>
#include <stdlib.h>

int SystemParametersInfo(int uAction, int uParam, const char *lpvParam, int fuWinIni)
{
    const char *log = getenv("STUB_LOG");
    FILE *f = log ? fopen(log, "a") : stdout;
    if (f == NULL)
        return 0;
    fprintf(f, "SystemParametersInfo %d %d %s %d\n", uAction, uParam, lpvParam ? lpvParam : "", fuWinIni);
    if (log)
        fclose(f);
    else
        fflush(f);
    return 1;
}
