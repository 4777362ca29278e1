/* Stand-in for FreeImage.dll: a small library that takes the program's Windows paths
 * ("...\name_pssgfiles\texture.dds") and hands the work on to Debian's libfreeimage.
 * FreeImage_Load turns "\" into "/" first; the other FreeImage functions the program calls are
 * found in libfreeimage itself, which this library is linked with. */
#include <dlfcn.h>
#include <stdlib.h>
#include <string.h>

void *FreeImage_Load(int format, const char *filename, int flags)
{
    void *(*load)(int, const char *, int) = (void *(*)(int, const char *, int))
        dlsym(dlopen("libfreeimage.so.3", RTLD_LAZY), "FreeImage_Load");
    char *path = strdup(filename);
    for (char *c = path; *c; c++)
        if (*c == '\\')
            *c = '/';
    void *dib = load(format, path, flags);
    free(path);
    return dib;
}
