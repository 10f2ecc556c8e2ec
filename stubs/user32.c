/*
 * Stand-in for Windows' user32.dll, for running Contexter under Mono on Linux.
 * It holds only DestroyIcon, which Form1 calls on each icon handle that
 * SHGetFileInfo (stubs/shell32.c) hands back. Those handles are libgdiplus
 * images, so destroying one disposes that image.
 * Build: gcc -shared -fPIC -o libuser32.so user32.c -l:libgdiplus.so.0
 */
extern int GdipDisposeImage(void *image);

int DestroyIcon(void *icon)
{
    return GdipDisposeImage(icon) == 0;
}
