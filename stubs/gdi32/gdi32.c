/*
 * Stand-in for Windows' GDI (gdi32.dll): the eight functions Hint.vb declares, so the menu help can
 * open under Mono. The screen is not copied: BitBlt leaves the bitmap blank. A bitmap is one of
 * libgdiplus' own (what Image.FromHbitmap takes), copied to memory below 2 GB because the callers keep
 * handles in 32-bit Integers.
 */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <malloc.h>
#include <stdint.h>
#include <string.h>
#include <sys/mman.h>
#include <unistd.h>

#define MAX_BITMAPS 64
#define LOW_BASE 0x20000000UL

typedef int (*CreateBitmap)(int, int, int, int, void *, void **);
typedef int (*DisposeImage)(void *);

static struct { void *low; void *bitmap; size_t size; } bitmaps[MAX_BITMAPS];
#define MAX_DCS 256
static int next_dc = 0x100;
static int selected[MAX_DCS]; /* the object each memory DC holds, as SelectObject hands it back */

static void *gdiplus(const char *name)
{
    static void *lib;
    if (!lib) lib = dlopen("libgdiplus.so.0", RTLD_NOW | RTLD_GLOBAL);
    if (!lib) lib = dlopen("libgdiplus.so", RTLD_NOW | RTLD_GLOBAL);
    return lib ? dlsym(lib, name) : NULL;
}

/* A block of memory below 2 GB, so its address fits a positive 32-bit handle. */
static void *low_memory(size_t size)
{
    long page = sysconf(_SC_PAGESIZE);
    for (uintptr_t at = LOW_BASE; at < 0x7FFF0000UL; at += 16 * page) {
        void *p = mmap((void *)at, size, PROT_READ | PROT_WRITE, MAP_PRIVATE | MAP_ANONYMOUS | MAP_FIXED_NOREPLACE, -1, 0);
        if (p == (void *)at) return p;
        if (p != MAP_FAILED) munmap(p, size);
    }
    return NULL;
}

int CreateDCA(const char *driver, const char *device, const char *output, const void *mode) { return 1; }
int CreateCompatibleDC(int hdc)
{
    selected[(next_dc - 0x100) % MAX_DCS] = 0;
    return next_dc++;
}
int GetDeviceCaps(int hdc, int index) { return 0; }
/* Selects an object into a DC and gives back the one it held before. */
int SelectObject(int hdc, int object)
{
    int slot = (hdc - 0x100) % MAX_DCS, before;
    if (slot < 0) return 0;
    before = selected[slot];
    selected[slot] = object;
    return before;
}
int BitBlt(int dest, int x, int y, int w, int h, int src, int sx, int sy, int rop) { return 1; }
int DeleteDC(int hdc) { return 1; }

/* A blank 32-bit ARGB bitmap of libgdiplus, handed out at a low address. */
int CreateCompatibleBitmap(int hdc, int width, int height)
{
    CreateBitmap create = (CreateBitmap)gdiplus("GdipCreateBitmapFromScan0");
    void *bitmap = NULL;
    if (!create || create(width, height, 0, 0x26200A /* PixelFormat32bppARGB */, NULL, &bitmap) != 0) return 0;
    for (int i = 0; i < MAX_BITMAPS; i++) {
        if (bitmaps[i].low) continue;
        size_t size = malloc_usable_size(bitmap);
        void *low = low_memory(size);
        if (!low) break;
        memcpy(low, bitmap, size);
        bitmaps[i].low = low; bitmaps[i].bitmap = bitmap; bitmaps[i].size = size;
        return (int)(uintptr_t)low;
    }
    ((DisposeImage)gdiplus("GdipDisposeImage"))(bitmap);
    return 0;
}

int DeleteObject(int object)
{
    for (int i = 0; i < MAX_BITMAPS; i++) {
        if (bitmaps[i].low != (void *)(uintptr_t)(unsigned)object) continue;
        ((DisposeImage)gdiplus("GdipDisposeImage"))(bitmaps[i].bitmap);
        munmap(bitmaps[i].low, bitmaps[i].size);
        bitmaps[i].low = NULL;
        return 1;
    }
    return 1;
}
