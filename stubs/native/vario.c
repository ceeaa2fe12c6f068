/* Stand-in for the native DLL kt3ddll: gamvdll (experimental variogram) and
   vmodel (model variogram). Each reads the parameter file the variogram forms
   write (gamv.par / modelv.par: the lines after "START OF PARAMETERS:") and
   writes the output file named in it: a title line, then one line per lag
   "lag  average-distance  value  pairs  tail-mean  head-mean" (vmodel: lag,
   distance, value). */
#include <stdlib.h>
#include <string.h>
#include <ctype.h>
#include <math.h>
#include "kt3d_util.h"

#define EPS 1.0e-10
#define D2R (M_PI / 180.0)

/* The lines of a file, split in place in *buf (free both when done). */
static char **lines_of(const char *file, char **buf, int *n)
{
    char *s = read_all(file), *p, *e, **l;
    int m = 0;
    *buf = s;
    if (s == NULL) return NULL;
    l = calloc(strlen(s) + 2, sizeof *l);
    for (p = s; *p; p = e) {
        e = p + strcspn(p, "\r\n");
        if (*e == '\r' && e[1] == '\n') *e++ = 0;
        if (*e) *e++ = 0;
        l[m++] = p;
    }
    *n = m;
    return l;
}

/* The parameter lines following "START OF PARAMETERS:" (l[0] is that line). */
static char **par_lines(const char *file, char **buf, int *n)
{
    char **l = lines_of(file, buf, n);
    int i;
    if (l == NULL) return NULL;
    for (i = 0; i < *n; i++)
        if (strncmp(l[i], "START OF", 8) == 0) {
            *n -= i + 1;
            memmove(l, l + i + 1, (size_t)*n * sizeof *l);
            return l;
        }
    *n = 0;
    return l;
}

/* A file-name line: the whole line without its outer blanks. */
static char *name_of(char *line)
{
    char *e;
    while (isspace((unsigned char)*line)) line++;
    e = line + strlen(line);
    while (e > line && isspace((unsigned char)e[-1])) *--e = 0;
    return line;
}

/* The first n numbers of a line (missing ones are 0). */
static void nums(const char *line, double *v, int n)
{
    char *e;
    int i;
    for (i = 0; i < n; i++) {
        v[i] = strtod(line, &e);
        if (e == line) v[i] = 0;
        line = e;
    }
}

/* Geo-EAS data file: title, number of columns, column names, rows. Returns rows
   of ncol values (non-numbers are 0). */
static double *read_geoeas(const char *file, int *nrow, int *ncol)
{
    char *buf, **l, *p, *e;
    double *d;
    int n, nc, i, k, r = 0;
    l = lines_of(file, &buf, &n);
    if (l == NULL) return NULL;
    nc = n > 1 ? atoi(l[1]) : 0;
    if (nc < 1) { free(l); free(buf); return NULL; }
    d = calloc((size_t)(n > 0 ? n : 1) * nc, sizeof *d);
    for (k = 2 + nc; k < n; k++) {
        p = l[k];
        if (strspn(p, " \t,") == strlen(p)) continue;
        for (i = 0; i < nc; i++) {
            p += strspn(p, " \t,");
            d[(size_t)r * nc + i] = strtod(p, &e);
            if (e == p) e = p + strcspn(p, " \t,");
            p = e;
        }
        r++;
    }
    free(l); free(buf);
    *nrow = r;
    *ncol = nc;
    return d;
}

static double col(const double *d, int ncol, int row, int c)
{
    return c >= 1 && c <= ncol ? d[(size_t)row * ncol + c - 1] : 0;
}

static const char *vtype_name[] = {"", "Semivariogram", "Cross Semivariogram", "Covariance",
    "Correlogram", "General Relative", "Pairwise Relative", "Variogram of Logarithms", "Semimadogram"};

void gamvdll(const char *parfile, int len)
{
    char **l, *buf, *datafl, *outfl;
    int nl, ixl, iyl, izl, nvar, *ivar, nlag, ndir, stand, nvarg, nd, nc, i, j, id, iv, il, nb, used;
    double v[6], tmin, tmax, xlag, xltol, *data, mean = 0, var = 0;
    FILE *f;
    (void)len;
    l = par_lines(parfile, &buf, &nl);
    if (l == NULL || nl < 12) { fprintf(stderr, "gamvdll: cannot read %s\n", parfile); return; }
    datafl = name_of(l[0]);
    nums(l[1], v, 3); ixl = (int)v[0]; iyl = (int)v[1]; izl = (int)v[2];
    nums(l[2], v, 1); nvar = (int)v[0] < 1 ? 1 : (int)v[0];
    ivar = calloc((size_t)nvar + 1, sizeof *ivar);
    {
        double *t = calloc((size_t)nvar + 1, sizeof *t);
        nums(l[2], t, nvar + 1);
        for (i = 0; i < nvar; i++) ivar[i] = (int)t[i + 1];
        free(t);
    }
    nums(l[3], v, 2); tmin = v[0]; tmax = v[1];
    outfl = name_of(l[4]);
    nums(l[5], v, 1); nlag = (int)v[0];
    nums(l[6], v, 1); xlag = v[0];
    nums(l[7], v, 1); xltol = v[0] <= 0 ? xlag / 2 : v[0];
    nums(l[8], v, 1); ndir = (int)v[0];
    if (nl < 12 + ndir) { fprintf(stderr, "gamvdll: %s is cut short\n", parfile); return; }
    nums(l[9 + ndir], v, 1); stand = (int)v[0];
    nums(l[10 + ndir], v, 1); nvarg = (int)v[0];

    data = read_geoeas(datafl, &nd, &nc);
    if (data == NULL) { fprintf(stderr, "gamvdll: cannot read data file %s\n", datafl); return; }
    f = open_file(outfl, "w");
    if (f == NULL) { fprintf(stderr, "gamvdll: cannot create %s\n", outfl); return; }
    nb = nlag + 2;

    for (iv = 0; iv < nvarg && 11 + ndir + iv < nl; iv++) {
        int tail, head, ivtype;
        nums(l[11 + ndir + iv], v, 3);
        tail = ivar[((int)v[0] >= 1 && (int)v[0] <= nvar) ? (int)v[0] - 1 : 0];
        head = ivar[((int)v[1] >= 1 && (int)v[1] <= nvar) ? (int)v[1] - 1 : 0];
        ivtype = (int)v[2] >= 1 && (int)v[2] <= 8 ? (int)v[2] : 1;
        /* variance of the tail variable within the trimming limits, for standardising */
        mean = var = 0; used = 0;
        for (i = 0; i < nd; i++) {
            double z = col(data, nc, i, tail);
            if (z < tmin || z >= tmax) continue;
            mean += z; var += z * z; used++;
        }
        if (used) { mean /= used; var = var / used - mean * mean; }

        for (id = 0; id < ndir; id++) {
            double azm, atol, bandwh, dip, dtol, bandwv;
            double *np = calloc((size_t)nb, sizeof(double)), *dis = calloc((size_t)nb, sizeof(double));
            double *gam = calloc((size_t)nb, sizeof(double)), *tm = calloc((size_t)nb, sizeof(double));
            double *hm = calloc((size_t)nb, sizeof(double)), *tv = calloc((size_t)nb, sizeof(double));
            double *hv = calloc((size_t)nb, sizeof(double));
            nums(l[9 + id], v, 6);
            azm = v[0] * D2R; atol = v[1]; bandwh = v[2]; dip = v[3] * D2R; dtol = v[4]; bandwv = v[5];

            /* every ordered pair of distinct data (so tail and head means are symmetric) */
            for (i = 0; i < nd; i++) for (j = 0; j < nd; j++) {
                double dx, dy, dz, h, hxy, a, vt, vh, hd, g;
                if (i == j) continue;
                vt = col(data, nc, i, tail); vh = col(data, nc, j, head);
                if (vt < tmin || vt >= tmax || vh < tmin || vh >= tmax) continue;
                dx = col(data, nc, j, ixl) - col(data, nc, i, ixl);
                dy = col(data, nc, j, iyl) - col(data, nc, i, iyl);
                dz = col(data, nc, j, izl) - col(data, nc, i, izl);
                hxy = sqrt(dx * dx + dy * dy);
                h = sqrt(hxy * hxy + dz * dz);
                a = hxy;
                if (atol < 90 && hxy > EPS) {
                    /* horizontal: within atol of the azimuth and within the band */
                    a = dx * sin(azm) + dy * cos(azm);
                    if (fabs(a) / hxy < cos(atol * D2R) - EPS) continue;
                    if (fabs(dx * cos(azm) - dy * sin(azm)) > bandwh) continue;
                    if (a < 0) { a = -a; dz = -dz; }
                }
                if (h > EPS && dtol < 90) {
                    /* vertical: the pair's dip (positive down) within dtol of dip */
                    double pd = atan2(-dz, a);
                    if (fabs(pd - dip) > dtol * D2R + EPS) continue;
                    if (fabs(a * sin(dip) + dz * cos(dip)) > bandwv) continue;
                }
                for (il = 0; il < nb; il++) {
                    if (h <= EPS) { if (il > 0) break; }
                    else if (il == 0 || fabs(h - (il - 1) * xlag) > xltol) continue;
                    switch (ivtype) {
                    case 6: hd = (vt + vh) / 2;
                        if (fabs(hd) < EPS) continue;
                        g = 0.5 * ((vt - vh) / hd) * ((vt - vh) / hd); break;
                    case 7: if (vt <= 0 || vh <= 0) continue;
                        g = 0.5 * (log(vt) - log(vh)) * (log(vt) - log(vh)); break;
                    case 8: g = 0.5 * fabs(vt - vh); break;
                    case 3: case 4: g = vt * vh; break;
                    default: g = 0.5 * (vt - vh) * (vt - vh);
                    }
                    np[il] += 1; dis[il] += h; gam[il] += g;
                    tm[il] += vt; hm[il] += vh; tv[il] += vt * vt; hv[il] += vh * vh;
                }
            }

            fprintf(f, "%s tail:%d head:%d direction %d\n", vtype_name[ivtype], tail, head, id + 1);
            for (il = 0; il < nb; il++) {
                double n = np[il], value = 0;
                if (n > 0) {
                    dis[il] /= n; gam[il] /= n; tm[il] /= n; hm[il] /= n;
                    tv[il] = tv[il] / n - tm[il] * tm[il];
                    hv[il] = hv[il] / n - hm[il] * hm[il];
                    value = gam[il];
                    if (ivtype == 3 || ivtype == 4) value = gam[il] - tm[il] * hm[il];
                    if (ivtype == 4) value = (tv[il] > 0 && hv[il] > 0) ? value / sqrt(tv[il] * hv[il]) : 0;
                    if (ivtype == 5) value = (tm[il] + hm[il]) != 0 ? gam[il] / (((tm[il] + hm[il]) / 2) * ((tm[il] + hm[il]) / 2)) : 0;
                    if (stand && (ivtype == 1 || ivtype == 2) && var > 0) value /= var;
                }
                fprintf(f, "%d ", il + 1);
                put_num(f, dis[il]); fputc(' ', f);
                put_num(f, value);
                fprintf(f, " %d ", (int)(n / 2 + 0.5));
                put_num(f, tm[il]); fputc(' ', f);
                put_num(f, hm[il]); fputc('\n', f);
            }
            free(np); free(dis); free(gam); free(tm); free(hm); free(tv); free(hv);
        }
    }
    fclose(f);
    free(data); free(ivar); free(l); free(buf);
}

/* Unit-sill model of structure type it at reduced distance hr (distance h for the power model). */
static double structure(int it, double hr, double h, double a)
{
    switch (it) {
    case 1: return hr < 1 ? 1.5 * hr - 0.5 * hr * hr * hr : 1;
    case 2: return 1 - exp(-3 * hr);
    case 3: return 1 - exp(-3 * hr * hr);
    case 4: return pow(h, a);
    case 5: return 1 - cos(M_PI * hr);
    }
    return 0;
}

void vmodel(const char *parfile, int len)
{
    char **l, *buf, *outfl;
    int nl, ndir, nlag, nst, id, il, is, line;
    double v[6], c0;
    FILE *f;
    (void)len;
    l = par_lines(parfile, &buf, &nl);
    if (l == NULL || nl < 3) { fprintf(stderr, "vmodel: cannot read %s\n", parfile); return; }
    outfl = name_of(l[0]);
    nums(l[1], v, 2); ndir = (int)v[0]; nlag = (int)v[1];
    if (nl < 3 + ndir) { fprintf(stderr, "vmodel: %s is cut short\n", parfile); return; }
    nums(l[2 + ndir], v, 2); nst = (int)v[0]; c0 = v[1];
    if (nl < 3 + ndir + 2 * nst) { fprintf(stderr, "vmodel: %s is cut short\n", parfile); return; }
    f = open_file(outfl, "w");
    if (f == NULL) { fprintf(stderr, "vmodel: cannot create %s\n", outfl); return; }
    for (id = 0; id < ndir; id++) {
        double azm, dip, xlag, u[3];
        nums(l[2 + id], v, 3);
        azm = v[0] * D2R; dip = v[1] * D2R; xlag = v[2];
        /* direction (east, north, up), dip positive down */
        u[0] = sin(azm) * cos(dip); u[1] = cos(azm) * cos(dip); u[2] = -sin(dip);
        fprintf(f, "Model variogram direction %d\n", id + 1);
        for (il = 0; il < nlag + 2; il++) {
            double h = il * xlag, g = 0;
            if (h > EPS) {
                g = c0;
                for (is = 0; is < nst; is++) {
                    double s[5], r[3], a1, a2, a3, m[3], n[3], w[3], p, q, t, hr;
                    line = 3 + ndir + 2 * is;
                    nums(l[line], s, 5);
                    nums(l[line + 1], r, 3);
                    a1 = s[2] * D2R; a2 = s[3] * D2R; a3 = s[4] * D2R;
                    /* major axis m, horizontal minor n and vertical w, turned by ang3 about m */
                    m[0] = sin(a1) * cos(a2); m[1] = cos(a1) * cos(a2); m[2] = -sin(a2);
                    n[0] = cos(a1); n[1] = -sin(a1); n[2] = 0;
                    w[0] = m[1] * n[2] - m[2] * n[1]; w[1] = m[2] * n[0] - m[0] * n[2]; w[2] = m[0] * n[1] - m[1] * n[0];
                    p = h * (u[0] * m[0] + u[1] * m[1] + u[2] * m[2]);
                    q = h * (u[0] * (n[0] * cos(a3) + w[0] * sin(a3)) + u[1] * (n[1] * cos(a3) + w[1] * sin(a3)) + u[2] * (n[2] * cos(a3) + w[2] * sin(a3)));
                    t = h * (u[0] * (w[0] * cos(a3) - n[0] * sin(a3)) + u[1] * (w[1] * cos(a3) - n[1] * sin(a3)) + u[2] * (w[2] * cos(a3) - n[2] * sin(a3)));
                    hr = sqrt((p / (r[0] > 0 ? r[0] : EPS)) * (p / (r[0] > 0 ? r[0] : EPS))
                            + (q / (r[1] > 0 ? r[1] : EPS)) * (q / (r[1] > 0 ? r[1] : EPS))
                            + (t / (r[2] > 0 ? r[2] : EPS)) * (t / (r[2] > 0 ? r[2] : EPS)));
                    g += s[1] * structure((int)s[0], hr, h, r[0]);
                }
            }
            fprintf(f, "%d ", il + 1);
            put_num(f, h); fputc(' ', f);
            put_num(f, g); fputc('\n', f);
        }
    }
    fclose(f);
    free(l); free(buf);
}
