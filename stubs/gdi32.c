/*
 * Stand-in for Windows gdi32.dll: CreateDC, CreateCompatibleDC, DeleteDC and DeleteEnhMetaFile,
 * as called by JalvoRia/ExcelCreator/Hdc.cs and Henhmetafile.cs (mapped by the dllmap in
 * JalvoRia.ExcelCreator.dll.config). A device that hands out and frees handles: a display DC for
 * the driver "DISPLAY", no printers (a named printer fails), memory DCs from CreateCompatibleDC.
 */
#include <pthread.h>
#include <stdlib.h>
#include <strings.h>

typedef struct dc { int display; struct dc *next; } dc;
static dc *live;
static pthread_mutex_t lock = PTHREAD_MUTEX_INITIALIZER;

static void *make(int display)
{
    dc *d = malloc(sizeof *d);
    pthread_mutex_lock(&lock);
    *d = (dc){display, live};
    live = d;
    pthread_mutex_unlock(&lock);
    return d;
}

void *CreateDC(const char *driver, const char *device, const char *output, void *init)
{
    return driver && !strcasecmp(driver, "DISPLAY") ? make(1) : NULL;
}

void *CreateCompatibleDC(void *hdc)
{
    return make(0);
}

int DeleteDC(void *hdc)
{
    int found = 0;
    pthread_mutex_lock(&lock);
    for (dc **p = &live; *p; p = &(*p)->next)
        if (*p == hdc) { *p = (*p)->next; found = 1; break; }
    pthread_mutex_unlock(&lock);
    if (found) free(hdc);
    return found;
}

/* No call here makes a metafile, so no handle is one of ours. */
int DeleteEnhMetaFile(void *hemf)
{
    return 0;
}
