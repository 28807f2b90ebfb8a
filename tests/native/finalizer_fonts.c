/* Test-run helper, loaded with LD_PRELOAD around `dotnet test` (README, .ci/run); no program of the suite uses it.
 * Under Mono, a System.Drawing.Font that nobody disposed is released by its finalizer on Mono's "Finalizer" thread
 * (Font.Finalize -> libgdiplus GdipDeleteFont -> FcPatternDestroy, cairo_font_face_destroy), while the windows under
 * test create and draw fonts on their own thread. libgdiplus 6.1 and cairo 1.16 are not safe for that: now and then
 * the heap was corrupted, the test host aborted in GdipDeleteFont ("double free or corruption"), and Mono's crash
 * report then hung on the malloc lock. Here the finalizer thread's releases of fontconfig patterns and cairo font
 * faces are left out (the memory stays taken until the test host ends); every other thread releases them as before. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <string.h>
#include <sys/prctl.h>

static __thread int on_finalizer = -1;

static int finalizer_thread(void)
{
    if (on_finalizer < 0) {
        char name[16] = "";
        prctl(PR_GET_NAME, name, 0, 0, 0);
        on_finalizer = strcmp(name, "Finalizer") == 0;
    }
    return on_finalizer;
}

void FcPatternDestroy(void *pattern)
{
    static void (*destroy)(void *);
    if (finalizer_thread()) return;
    if (!destroy) destroy = (void (*)(void *))dlsym(RTLD_NEXT, "FcPatternDestroy");
    destroy(pattern);
}

void cairo_font_face_destroy(void *font_face)
{
    static void (*destroy)(void *);
    if (finalizer_thread()) return;
    if (!destroy) destroy = (void (*)(void *))dlsym(RTLD_NEXT, "cairo_font_face_destroy");
    destroy(font_face);
}
