/* Stand-in for one member of Mono's System.Drawing native library (libgdiplus 6.1), which fails
 * here: on a printer's (PostScript) Graphics, GdipDrawString places text as if its coordinates
 * were points, while lines follow the page unit, so with the default unit (1/100 inch) every
 * printed string lands at 1.39 times its place and the lower and right parts of a page fall off.
 * This library stands before libgdiplus: on printer Graphics it converts the text's layout
 * rectangle from the page unit to points; every other call goes on to libgdiplus. setup.sh builds
 * it and maps System.Drawing's "gdiplus" to it in the Mono config that start.sh and test.sh use. */
#include <dlfcn.h>

typedef struct { float X, Y, Width, Height; } RectF;
typedef int (*DrawFn)(void *, const void *, int, const void *, const RectF *, const void *, const void *);

/* The first two members of libgdiplus' Graphics: its back end (0 = cairo) and its cairo context. */
typedef struct { int backend; void *cairo; } Graphics;

extern void *cairo_get_target(void *cairo);
extern int cairo_surface_get_type(void *surface);
extern int GdipGetPageUnit(void *graphics, int *unit);
extern int GdipGetPageScale(void *graphics, float *scale);
extern int GdipCreateMatrix(void **matrix);
extern int GdipDeleteMatrix(void *matrix);
extern int GdipGetWorldTransform(void *graphics, void *matrix);
extern int GdipSetWorldTransform(void *graphics, void *matrix);
extern int GdipScaleWorldTransform(void *graphics, float x, float y, int order);

int GdipDrawString(void *graphics, const void *text, int length, const void *font, const RectF *rect,
                   const void *format, const void *brush)
{
    static DrawFn draw;
    if (!draw) draw = (DrawFn)dlsym(dlopen("libgdiplus.so.0", RTLD_LAZY), "GdipDrawString");
    const Graphics *g = graphics;
    if (!g || g->backend != 0 || !g->cairo || cairo_surface_get_type(cairo_get_target(g->cairo)) != 2 /* PostScript */)
        return draw(graphics, text, length, font, rect, format, brush);
    int unit = 1;
    float scale = 1, points[] = { 1, 72 / 100.0f, 1, 1, 72, 72 / 300.0f, 72 / 25.4f };
    GdipGetPageUnit(graphics, &unit);
    GdipGetPageScale(graphics, &scale);
    if (unit >= 0 && unit <= 6) scale *= points[unit];
    void *saved;
    GdipCreateMatrix(&saved);
    GdipGetWorldTransform(graphics, saved);
    GdipScaleWorldTransform(graphics, scale, scale, 0);
    int status = draw(graphics, text, length, font, rect, format, brush);
    GdipSetWorldTransform(graphics, saved);
    GdipDeleteMatrix(saved);
    return status;
}
