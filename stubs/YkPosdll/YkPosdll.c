/* Stand-in for YkPosdll.dll, the vendor's POS printer driver, which can't be had here.
   Built into libYkPosdll.so, which Mono loads for DllImport("YkPosdll.dll").
   It keeps the device's open or closed state; while open, printed bytes and paper feeds go to
   the output file that YKPOS_OUT names, else ykpos.out in the current folder.
   Codes: 1 success, connected or ready; 0 failure, not connected or not ready. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

static FILE *device;

static int put(const char *bytes, size_t n)
{
    if (!device || fwrite(bytes, 1, n, device) != n || fflush(device) != 0)
        return 0;
    return 1;
}

int YkOpenDevice(int port, int baud)
{
    const char *path = getenv("YKPOS_OUT");
    (void)port;
    (void)baud;
    if (!device)
        device = fopen(path && *path ? path : "ykpos.out", "ab");
    return device != NULL;
}

int YkCloseDevice(void)
{
    if (!device)
        return 0;
    fclose(device);
    device = NULL;
    return 1;
}

int YkIsConnected(void) { return device != NULL; }

int YkInitPrinter(void) { return device != NULL; }

int YkPrintStr(const char *str) { return str ? put(str, strlen(str)) : 0; }

int YkFeedPaper(void) { return put("\n", 1); }

int YkGetStatus(unsigned char n)
{
    (void)n;
    return device != NULL;
}
