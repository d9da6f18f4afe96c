/* Stand-in for the Windows shell's SHGetFileInfo (shell32.dll) and user32.dll's DestroyIcon,
   built as libshell32.so and libuser32.so for Mono. There is no shell here: SHGetFileInfo hands
   back a blank GDI+ bitmap of the asked size as the icon, and DestroyIcon frees it. */
#include <stddef.h>

#define SHGFI_SMALLICON 0x1
#define PixelFormat32bppARGB 0x26200A

extern int GdipCreateBitmapFromScan0(int width, int height, int stride, int format, void *scan0, void **bitmap);
extern int GdipDisposeImage(void *image);

typedef struct { void *hIcon; int iIcon; int dwAttributes; } SHFILEINFO;

void *SHGetFileInfo(const char *path, int attributes, SHFILEINFO *info, int size, int flags)
{
    int side = (flags & SHGFI_SMALLICON) ? 16 : 32;
    void *bitmap = NULL;
    (void)path; (void)attributes; (void)size;
    if (GdipCreateBitmapFromScan0(side, side, 0, PixelFormat32bppARGB, NULL, &bitmap) != 0)
        return NULL;
    info->hIcon = bitmap;
    return (void *)1;
}

int DestroyIcon(void *icon)
{
    return GdipDisposeImage(icon) == 0;
}
