/*
 * Stand-in for gdi32.dll, Windows' own graphics device library: only GetDeviceCaps, the one call
 * that PrintModule.GetPrtMargin makes. Under Mono gdi32.dll maps to libgdiplus, which has no such
 * entry; src/App.config maps gdi32.dll to this library, which the build compiles with gcc.
 *
 * It answers as a plain A4 page device at 600 dpi whose unprintable strips, 0.4 inch on each side,
 * lie within the program's default margins (40 hundredths of an inch).
 */
enum { HORZSIZE = 4, VERTSIZE = 6, HORZRES = 8, VERTRES = 10,
       PHYSICALWIDTH = 110, PHYSICALHEIGHT = 111, PHYSICALOFFSETX = 112, PHYSICALOFFSETY = 113 };

enum { DPI = 600, PAGE_WIDTH = 4961, PAGE_HEIGHT = 7016, STRIP = 240 };

int GetDeviceCaps(void *hdc, int index)
{
    (void)hdc;
    switch (index) {
    case HORZRES: return PAGE_WIDTH - 2 * STRIP;
    case VERTRES: return PAGE_HEIGHT - 2 * STRIP;
    case HORZSIZE: return (PAGE_WIDTH - 2 * STRIP) * 254 / (DPI * 10);
    case VERTSIZE: return (PAGE_HEIGHT - 2 * STRIP) * 254 / (DPI * 10);
    case PHYSICALWIDTH: return PAGE_WIDTH;
    case PHYSICALHEIGHT: return PAGE_HEIGHT;
    case PHYSICALOFFSETX:
    case PHYSICALOFFSETY: return STRIP;
    }
    return 0;
}
