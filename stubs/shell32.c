/* Stand-in for shell32.dll's SHGetFileInfo and user32.dll's DestroyIcon, built as libshell32.so
   and libuser32.so for Mono. There is no shell: the icon is a blank GDI+ bitmap. */
extern int GdipCreateBitmapFromScan0(int width, int height, int stride, int format, void *scan0, void **bitmap);
extern int GdipDisposeImage(void *image);

typedef struct { void *hIcon; int iIcon; int dwAttributes; } SHFILEINFO;

void *SHGetFileInfo(const char *path, int attributes, SHFILEINFO *info, int size, int flags)
{
    int side = (flags & 1) ? 16 : 32; /* SHGFI_SMALLICON */
    if (GdipCreateBitmapFromScan0(side, side, 0, 0x26200A /* 32bpp ARGB */, 0, &info->hIcon) != 0)
        return 0;
    return (void *)1;
}

int DestroyIcon(void *icon)
{
    return GdipDisposeImage(icon) == 0;
}
