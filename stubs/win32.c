/* Stand-in for the Windows DLLs uxtheme, shell32 and user32, which can't be had off Windows.
   src/PelraVel.vbproj builds it into libuxtheme.so, libshell32.so and libuser32.so beside
   PelraVel.exe. SetWindowTheme does nothing; SHGetFileInfo gives a blank placeholder icon made
   by libgdiplus, which DestroyIcon frees. */

int GdipCreateBitmapFromScan0(int width, int height, int stride, int format, void *scan0, void **bitmap);
int GdipCreateHICONFromBitmap(void *bitmap, void **hicon);
int GdipDisposeImage(void *image);

#define SHGFI_SMALLICON 0x1
#define PixelFormat32bppARGB 0x26200A

int SetWindowTheme(void *window, const void *app_name, const void *id_list)
{
    return 0;
}

/* info points at SHFILEINFO, whose first field is hIcon. */
void *SHGetFileInfo(const void *path, int attributes, void **info, int size, int flags)
{
    int side = (flags & SHGFI_SMALLICON) ? 16 : 32;
    void *bitmap = 0;

    GdipCreateBitmapFromScan0(side, side, 0, PixelFormat32bppARGB, 0, &bitmap);
    GdipCreateHICONFromBitmap(bitmap, info);
    GdipDisposeImage(bitmap);
    return (void *)1;
}

int DestroyIcon(void *icon)
{
    return GdipDisposeImage(icon) == 0;
}
