/* Stand-in for winspool.drv, the Windows print spooler, and the printer behind it, which can't be
   had here. Built into libwinspool.drv.so, which Mono loads for Lib "winspool.drv".
   A printer exists when a folder of its name exists in the spool folder (SPOOL_DIR, else the
   current folder). Each document from StartDocPrinterA to EndDocPrinter becomes a new file in
   that folder holding exactly the bytes that WritePrinter got. */
#include <errno.h>
#include <fcntl.h>
#include <limits.h>
#include <stdio.h>
#include <stdlib.h>
#include <sys/stat.h>
#include <unistd.h>

typedef struct { char *pDocName, *pOutputFile, *pDatatype; } DOC_INFO_1;

#define MAX_PRINTERS 16

static struct printer { char folder[PATH_MAX]; int open; int job; } printers[MAX_PRINTERS];

static struct printer *find(int handle)
{
    if (handle < 1 || handle > MAX_PRINTERS || !printers[handle - 1].open)
        return NULL;
    return &printers[handle - 1];
}

int OpenPrinterA(const char *name, int *handle, void *defaults)
{
    const char *spool = getenv("SPOOL_DIR");
    struct stat info;
    int i;
    (void)defaults;
    for (i = 0; i < MAX_PRINTERS && printers[i].open; i++)
        ;
    if (!name || i == MAX_PRINTERS)
        return 0;
    snprintf(printers[i].folder, PATH_MAX, "%s/%s", spool && *spool ? spool : ".", name);
    if (stat(printers[i].folder, &info) != 0 || !S_ISDIR(info.st_mode))
        return 0;
    printers[i].open = 1;
    printers[i].job = -1;
    *handle = i + 1;
    return 1;
}

int StartDocPrinterA(int handle, int level, DOC_INFO_1 *doc)
{
    struct printer *p = find(handle);
    char path[PATH_MAX + 32];
    int n;
    (void)doc;
    if (!p || level != 1 || p->job >= 0)
        return 0;
    for (n = 1; n < 1000000; n++) {
        snprintf(path, sizeof path, "%s/job%06d.prn", p->folder, n);
        p->job = open(path, O_WRONLY | O_CREAT | O_EXCL, 0644);
        if (p->job >= 0)
            return n;
        if (errno != EEXIST)
            break;
    }
    return 0;
}

int StartPagePrinter(int handle)
{
    struct printer *p = find(handle);
    return p && p->job >= 0;
}

int EndPagePrinter(int handle) { return StartPagePrinter(handle); }

int WritePrinter(int handle, const void *buf, int count, int *written)
{
    struct printer *p = find(handle);
    ssize_t n;
    *written = 0;
    if (!p || p->job < 0 || count < 0)
        return 0;
    n = write(p->job, buf, (size_t)count);
    if (n < 0)
        return 0;
    *written = (int)n;
    return n == count;
}

int EndDocPrinter(int handle)
{
    struct printer *p = find(handle);
    int ok;
    if (!p || p->job < 0)
        return 0;
    ok = close(p->job) == 0;
    p->job = -1;
    return ok;
}

int ClosePrinter(int handle)
{
    struct printer *p = find(handle);
    if (!p)
        return 0;
    EndDocPrinter(handle);
    p->open = 0;
    return 1;
}
