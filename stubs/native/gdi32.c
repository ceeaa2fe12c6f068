/* Stand-in for the Windows DLL gdi32: PtInRegion only. Under Mono,
   Region.GetHrgn hands out the libgdiplus region (GpRegion*), so the point test
   is libgdiplus' own. src/KT3D_H2O.dll.config maps "gdi32" to this library for
   the plug-in (Mono's global config maps it to libgdiplus, which has no PtInRegion). */
#include <stddef.h>

int GdipIsVisibleRegionPointI(void *region, int x, int y, void *graphics, int *result);

int PtInRegion(void *hrgn, int x, int y)
{
    int inside = 0;
    if (GdipIsVisibleRegionPointI(hrgn, x, y, NULL, &inside) != 0) return 0;
    return inside != 0;
}
