/*
 * Stand-in for the maker's Windows DLL RegCheckHealth.dll, which can't be had here; Mono finds it
 * as libRegCheckHealth.so beside the program. No display is attached, so port COMn stands for a
 * file named COMn in the folder that REGCHECKHEALTH_PORT_DIR names (default: the current folder).
 * ZoraLDPort checks portInit as "baud,parity,data bits,stop bits" and sends a check-health line
 * naming the model and those settings to the port: 100 when it was sent, -1 otherwise.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

typedef unsigned short wchar16;

/* Copies a UTF-16 string as passed by the Unicode Declare into ASCII; 0 when it doesn't fit. */
static int to_ascii(const wchar16 *in, char *out, size_t size)
{
    size_t i;

    for (i = 0; in != NULL && in[i] != 0; i++) {
        if (i + 1 >= size || in[i] > 127)
            return 0;
        out[i] = (char)in[i];
    }
    out[i] = '\0';
    return in != NULL;
}

int ZoraLDPort(int model, wchar16 **port, wchar16 **portInit)
{
    char sPort[64], sInit[64], sPath[4096], cParity;
    unsigned int baud, dataBits, stopBits;
    int used = 0;
    const char *dir = getenv("REGCHECKHEALTH_PORT_DIR");
    FILE *f;

    if (!to_ascii(*port, sPort, sizeof sPort) || !to_ascii(*portInit, sInit, sizeof sInit))
        return -1;
    if (sscanf(sInit, "%u,%c,%u,%u%n", &baud, &cParity, &dataBits, &stopBits, &used) != 4
        || used != (int)strlen(sInit) || baud == 0 || strchr("NOEMS", cParity) == NULL
        || dataBits < 5 || dataBits > 8 || stopBits < 1 || stopBits > 2)
        return -1;

    snprintf(sPath, sizeof sPath, "%s/%s", dir != NULL ? dir : ".", sPort);
    f = fopen(sPath, "ab");
    if (f == NULL)
        return -1;
    fprintf(f, "%d CheckHealth %s\r\n", model, sInit);
    return fclose(f) == 0 ? 100 : -1;
}
