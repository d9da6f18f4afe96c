/* Stand-in for shell32.dll's SHGetFileInfo and user32.dll's DestroyIcon, built as libshell32.so
   and libuser32.so for Mono. There is no shell: the icon is a blank GDI+ bitmap. GDI+ is started
   here when the caller has not started it. */
typedef struct { int version; void *callback; int suppressThread; int suppressCodecs; } GdiplusStartupInput;
extern int GdiplusStartup(void **token, const GdiplusStartupInput *input, void *output[2]);
extern int GdipCreateBitmapFromScan0(int width, int height, int stride, int format, void *scan0, void **bitmap);
extern int GdipDisposeImage(void *image);

typedef struct { void *hIcon; int iIcon; int dwAttributes; } SHFILEINFO;

void *SHGetFileInfo(const char *path, int attributes, SHFILEINFO *info, int size, int flags)
{
    int side = (flags & 1) ? 16 : 32; /* SHGFI_SMALLICON */
    int status = GdipCreateBitmapFromScan0(side, side, 0, 0x26200A /* 32bpp ARGB */, 0, &info->hIcon);
    if (status == 18 /* GdiplusNotInitialized */) {
        GdiplusStartupInput input = { 1, 0, 0, 0 };
        void *token, *output[2];
        if (GdiplusStartup(&token, &input, output) == 0)
            status = GdipCreateBitmapFromScan0(side, side, 0, 0x26200A, 0, &info->hIcon);
    }
    if (status != 0)
        return 0;
    return (void *)1;
}

int DestroyIcon(void *icon)
{
    return GdipDisposeImage(icon) == 0;
}
