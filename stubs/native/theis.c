/* Stand-in for the native DLL kt3ddll: AddWell_dll, the Theis drawdown of the
   "ADD" wells (real and image wells as the caller lists them) on the kriging grid. */
#include <math.h>
#include "kt3d_util.h"

/* Well function W(u) = E1(u): power series below 1, continued fraction above. */
static double well_function(double u)
{
    double s, term, b;
    int k;
    if (u > 700) return 0;
    if (u < 1) {
        s = -0.57721566490153286 - log(u);
        term = 1;
        for (k = 1; k < 60; k++) {
            term *= -u / k;
            s -= term / k;
            if (fabs(term / k) < 1e-17 * fabs(s)) break;
        }
        return s;
    }
    /* E1(u) = exp(-u) / (u+1 - 1/(u+3 - 4/(u+5 - 9/(...)))) */
    b = u + 2 * 80 + 1;
    for (k = 80; k >= 1; k--) b = u + 2 * k - 1 - (double)k * k / b;
    return exp(-u) / b;
}

/* dd(ix,iy) = -sum Q W(u) / (4 pi T), u = r^2 S / (4 T t), on the nx*ny nodes from
   (xmn,ymn) to (xmx,ymx); Q < 0 is extraction, so the drawdown there is positive
   and the caller's head = estimate - dd is lowered. A node on a well is taken at a
   tenth of the smaller node spacing from it. */
void AddWell_dll(double *xmn, double *xmx, double *ymn, double *ymx, int *nx, int *ny,
                 double *transm, double *storage, double *pumptime, int *nwells,
                 double *wx, double *wy, double *q, double *dd)
{
    double dx = *nx > 1 ? (*xmx - *xmn) / (*nx - 1) : 0;
    double dy = *ny > 1 ? (*ymx - *ymn) / (*ny - 1) : 0;
    double rmin = 0.1 * (dx > 0 && (dy <= 0 || dx < dy) ? dx : dy);
    double x, y, r2, s;
    int ix, iy, w;
    for (ix = 0; ix < *nx; ix++)
        for (iy = 0; iy < *ny; iy++) {
            x = *xmn + ix * dx;
            y = *ymn + iy * dy;
            s = 0;
            for (w = 0; w < *nwells; w++) {
                r2 = (x - wx[w]) * (x - wx[w]) + (y - wy[w]) * (y - wy[w]);
                if (r2 < rmin * rmin) r2 = rmin * rmin;
                s -= q[w] * well_function(r2 * *storage / (4 * *transm * *pumptime)) / (4 * M_PI * *transm);
            }
            dd[(size_t)ix * *ny + iy] = s;
        }
}
