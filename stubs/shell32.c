/*
 * Stand-in for Windows' shell32.dll, for running Contexter under Mono on Linux.
 * It holds only SHGetFileInfo, which Form1 calls for every icon it shows, and
 * hands back the same blank 16x16 icon for any path: libgdiplus makes a bitmap
 * and turns it into the icon handle that Icon.FromHandle takes.
 * Build: gcc -shared -fPIC -o libshell32.so shell32.c -l:libgdiplus.so.0
 */
#include <stdint.h>

typedef struct {
    void *hIcon;
    int32_t iIcon;
    int32_t dwAttributes;
    char szDisplayName[260];
    char szTypeName[80];
} SHFILEINFO;

#define PixelFormat32bppARGB 0x0026200A

extern int GdipCreateBitmapFromScan0(int width, int height, int stride, int format, uint8_t *scan0, void **bitmap);
extern int GdipCreateHICONFromBitmap(void *bitmap, void **icon);
extern int GdipDisposeImage(void *image);

void *SHGetFileInfo(const char *path, uint32_t attributes, SHFILEINFO *info, uint32_t size, uint32_t flags)
{
    void *bitmap = 0;

    info->hIcon = 0;
    if (GdipCreateBitmapFromScan0(16, 16, 0, PixelFormat32bppARGB, 0, &bitmap) != 0)
        return 0;
    GdipCreateHICONFromBitmap(bitmap, &info->hIcon);
    GdipDisposeImage(bitmap);
    return info->hIcon ? (void *)1 : 0;
}
