/*
 * Stand-in for user32.dll's DestroyIcon on Linux under Mono, built as libuser32.so beside the
 * program. Mono has no user32; without this, Native.DestroyIcon (called outside any Try in
 * MyColorComboBox's DrawItem) throws EntryPointNotFoundException.
 * On Mono, Bitmap.GetHicon returns a libgdiplus image (a clone of the bitmap) as the icon
 * handle, so destroying the icon disposes that image.
 */
#include <dlfcn.h>
#include <stddef.h>

typedef int (*GdipDisposeImageFn)(void *image);

int DestroyIcon(void *hIcon)
{
    static GdipDisposeImageFn dispose;
    if (!hIcon) return 0;
    if (!dispose) {
        void *lib = dlopen("libgdiplus.so.0", RTLD_LAZY | RTLD_NOLOAD);
        if (!lib) lib = dlopen("libgdiplus.so.0", RTLD_LAZY);
        if (lib) dispose = (GdipDisposeImageFn)dlsym(lib, "GdipDisposeImage");
        if (!dispose) return 0;
    }
    return dispose(hIcon) == 0; /* Ok */
}
