/* Stand-in for the native DLL kt3ddll: the grid writers and readers UTL_*.
   Row orientation (as the callers expect it): the writers take a(ix,iy,k) with
   iy = 0 at ymn (south); UTL_READASCIIGRD and UTL_readPBF give the rows back in
   file order, row 0 = north; UTL_READSRFGRD gives iy = 0 at the south.
   On success msg is left as it came; on failure an error text is written into it. */
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>
#include <stdint.h>
#include "kt3d_util.h"

#define AT(a, ix, iy, k, ny, nz) (a)[((size_t)(ix) * (ny) + (iy)) * (nz) + (k)]
#define SRF_BLANK 1.70141e38

static int slice(int *layer, int nz)
{
    return (*layer <= 1 || *layer > nz) ? 0 : *layer - 1;
}

/* ESRI-style ASCII grid, header with node-centre origin and DX/DY, rows north first. */
void UTL_writeASCIIASC(double *nodata, int *nx, int *ny, int *nz, double *a,
                       double *xmn, double *ymn, double *dx, double *dy, int *layer,
                       char **msg, const char *file, int lmsg, int lfile)
{
    int ix, iy, nzz = *nz < 1 ? 1 : *nz, k = slice(layer, nzz);
    FILE *f = open_file(file, "w");
    (void)lfile;
    if (f == NULL) { set_msg(msg, lmsg, "UTL_writeASCIIASC: cannot create file"); return; }
    fprintf(f, "NCOLS %d\nNROWS %d\nXLLCENTER ", *nx, *ny);
    put_num(f, *xmn);
    fputs("\nYLLCENTER ", f); put_num(f, *ymn);
    fputs("\nDX ", f); put_num(f, *dx);
    fputs("\nDY ", f); put_num(f, *dy);
    fputs("\nNODATA_VALUE ", f); put_num(f, *nodata);
    fputc('\n', f);
    for (iy = *ny - 1; iy >= 0; iy--) {
        for (ix = 0; ix < *nx; ix++) {
            if (ix) fputc(' ', f);
            put_num(f, AT(a, ix, iy, k, *ny, nzz));
        }
        fputc('\n', f);
    }
    if (fclose(f) != 0) set_msg(msg, lmsg, "UTL_writeASCIIASC: write error");
}

/* Reads an ESRI-style ASCII grid (DX/DY or CELLSIZE, centre or corner origin).
   nx, ny come in as the size of a and go out as the file's. */
void UTL_READASCIIGRD(double *nodata, int *nx, int *ny, double *a,
                      double *xmn, double *ymn, double *dx, double *dy,
                      char **msg, const char *file, int lmsg, int lfile)
{
    char *s = read_all(file), *p, *e, key[64];
    int ncol = -1, nrow = -1, xcorner = 0, ycorner = 0, ix, iy, n;
    double x0 = 0, y0 = 0, ddx = 0, ddy = 0, nd = *nodata, v;
    (void)lfile;
    if (s == NULL) { set_msg(msg, lmsg, "UTL_READASCIIGRD: cannot open file"); return; }
    p = s;
    for (;;) {
        while (isspace((unsigned char)*p)) p++;
        if (!isalpha((unsigned char)*p)) break;
        for (n = 0; *p && !isspace((unsigned char)*p); p++) if (n < 63) key[n++] = *p;
        key[n] = 0;
        v = strtod(p, &e);
        if (e == p) break;
        p = e;
        if (!strcasecmp(key, "NCOLS")) ncol = (int)v;
        else if (!strcasecmp(key, "NROWS")) nrow = (int)v;
        else if (!strcasecmp(key, "XLLCENTER")) x0 = v;
        else if (!strcasecmp(key, "XLLCORNER")) { x0 = v; xcorner = 1; }
        else if (!strcasecmp(key, "YLLCENTER")) y0 = v;
        else if (!strcasecmp(key, "YLLCORNER")) { y0 = v; ycorner = 1; }
        else if (!strcasecmp(key, "CELLSIZE")) ddx = ddy = v;
        else if (!strcasecmp(key, "DX")) ddx = v;
        else if (!strcasecmp(key, "DY")) ddy = v;
        else if (!strcasecmp(key, "NODATA_VALUE")) nd = v;
    }
    if (ncol < 1 || nrow < 1) { free(s); set_msg(msg, lmsg, "UTL_READASCIIGRD: bad grid header"); return; }
    if (*nx > 0 && *ny > 0 && (*nx != ncol || *ny != nrow)) {
        free(s); set_msg(msg, lmsg, "UTL_READASCIIGRD: grid size differs from the array size"); return;
    }
    for (iy = 0; iy < nrow; iy++)
        for (ix = 0; ix < ncol; ix++) {
            v = strtod(p, &e);
            if (e == p) { free(s); set_msg(msg, lmsg, "UTL_READASCIIGRD: too few values in file"); return; }
            p = e;
            AT(a, ix, iy, 0, nrow, 1) = v;
        }
    free(s);
    *nx = ncol; *ny = nrow; *nodata = nd;
    *dx = ddx; *dy = ddy;
    *xmn = xcorner ? x0 + ddx / 2 : x0;
    *ymn = ycorner ? y0 + ddy / 2 : y0;
}

/* Surfer ASCII grid (DSAA): node limits in the header, rows south first. */
void UTL_WRITESRFGRD(char **msg, const char *file, int *nx, int *ny, int *nz, double *a,
                     double *xmn, double *ymn, double *dx, double *dy, int *layer,
                     int lmsg, int lfile)
{
    int ix, iy, nzz = *nz < 1 ? 1 : *nz, k = slice(layer, nzz), any = 0;
    double zmin = 0, zmax = 0, v;
    FILE *f;
    (void)lfile;
    for (ix = 0; ix < *nx; ix++)
        for (iy = 0; iy < *ny; iy++) {
            v = AT(a, ix, iy, k, *ny, nzz);
            if (v >= SRF_BLANK) continue;
            if (!any || v < zmin) zmin = v;
            if (!any || v > zmax) zmax = v;
            any = 1;
        }
    f = open_file(file, "w");
    if (f == NULL) { set_msg(msg, lmsg, "UTL_WRITESRFGRD: cannot create file"); return; }
    fprintf(f, "DSAA\n%d %d\n", *nx, *ny);
    put_num(f, *xmn); fputc(' ', f); put_num(f, *xmn + (*nx - 1) * *dx); fputc('\n', f);
    put_num(f, *ymn); fputc(' ', f); put_num(f, *ymn + (*ny - 1) * *dy); fputc('\n', f);
    put_num(f, zmin); fputc(' ', f); put_num(f, zmax); fputc('\n', f);
    for (iy = 0; iy < *ny; iy++) {
        for (ix = 0; ix < *nx; ix++) {
            if (ix) fputc(' ', f);
            put_num(f, AT(a, ix, iy, k, *ny, nzz));
        }
        fputc('\n', f);
    }
    if (fclose(f) != 0) set_msg(msg, lmsg, "UTL_WRITESRFGRD: write error");
}

void UTL_READSRFGRD(char **msg, const char *file, int *nx, int *ny, int *nz, double *a,
                    double *xmn, double *ymn, double *dx, double *dy, int *layer,
                    int lmsg, int lfile)
{
    char *s = read_all(file), *p, *e;
    double h[6];
    int ncol, nrow, ix, iy, i, nzz = *nz < 1 ? 1 : *nz, k = slice(layer, nzz);
    (void)lfile;
    if (s == NULL) { set_msg(msg, lmsg, "UTL_READSRFGRD: cannot open file"); return; }
    p = s;
    while (isspace((unsigned char)*p)) p++;
    if (strncmp(p, "DSAA", 4) != 0) { free(s); set_msg(msg, lmsg, "File Type Error (UTL_READSRFGRD)"); return; }
    p += 4;
    ncol = (int)strtol(p, &p, 10);
    nrow = (int)strtol(p, &p, 10);
    for (i = 0; i < 6; i++) {
        h[i] = strtod(p, &e);
        if (e == p) { free(s); set_msg(msg, lmsg, "UTL_READSRFGRD: bad grid header"); return; }
        p = e;
    }
    if (ncol < 2 || nrow < 2) { free(s); set_msg(msg, lmsg, "UTL_READSRFGRD: bad grid header"); return; }
    if (*nx > 0 && *ny > 0 && (*nx != ncol || *ny != nrow)) {
        free(s); set_msg(msg, lmsg, "UTL_READSRFGRD: grid size differs from the array size"); return;
    }
    for (iy = 0; iy < nrow; iy++)
        for (ix = 0; ix < ncol; ix++) {
            double v = strtod(p, &e);
            if (e == p) { free(s); set_msg(msg, lmsg, "UTL_READSRFGRD: too few values in file"); return; }
            p = e;
            AT(a, ix, iy, k, nrow, nzz) = v;
        }
    free(s);
    *nx = ncol; *ny = nrow;
    *xmn = h[0]; *ymn = h[2];
    *dx = (h[1] - h[0]) / (ncol - 1);
    *dy = (h[3] - h[2]) / (nrow - 1);
}

/* Binary .kbf/.cbf layout (native byte order):
     "KT3DPBF1", int32 nx ny nz, double nodata xmin ymin rot,
     double dx[nx-1], double dy[ny-1], char label[49], int32 ntime,
   then ntime slices of: int32 day, double v[nx*ny*nz] (rows north first,
   within a row x from west, layers innermost). */
static const char PBF_MAGIC[8] = {'K', 'T', '3', 'D', 'P', 'B', 'F', '1'};

typedef struct {
    int32_t nx, ny, nz, ntime;
    double nodata, xmin, ymin, rot, dx0, dy0;
    long ntime_pos, data_pos;
} pbf_head;

static int pbf_read_head(FILE *f, pbf_head *h, double *dx, double *dy)
{
    char magic[8], label[49];
    double d[4], w;
    int32_t n[3];
    int i;
    if (fread(magic, 1, 8, f) != 8 || memcmp(magic, PBF_MAGIC, 8) != 0) return 0;
    if (fread(n, sizeof n[0], 3, f) != 3 || fread(d, sizeof d[0], 4, f) != 4) return 0;
    h->nx = n[0]; h->ny = n[1]; h->nz = n[2];
    h->nodata = d[0]; h->xmin = d[1]; h->ymin = d[2]; h->rot = d[3];
    if (h->nx < 1 || h->ny < 1 || h->nz < 1) return 0;
    h->dx0 = h->dy0 = 0;
    for (i = 0; i < h->nx - 1; i++) {
        if (fread(&w, sizeof w, 1, f) != 1) return 0;
        if (i == 0) h->dx0 = w;
        if (dx) dx[i] = w;
    }
    for (i = 0; i < h->ny - 1; i++) {
        if (fread(&w, sizeof w, 1, f) != 1) return 0;
        if (i == 0) h->dy0 = w;
        if (dy) dy[i] = w;
    }
    if (fread(label, 1, 49, f) != 49) return 0;
    h->ntime_pos = ftell(f);
    if (fread(&h->ntime, sizeof h->ntime, 1, f) != 1) return 0;
    h->data_pos = ftell(f);
    return 1;
}

/* mode "N" starts the file, "A" adds nslice slices at its end (starting it if absent). */
void UTL_writePBF(double *nodata, int *nx, int *ny, int *nz, double *dx, double *dy,
                  double *xmin, double *ymin, double *rot, int *nslice, int *days, double *a,
                  char **msg, const char *file, const char *label, const char *mode,
                  int lmsg, int lfile, int llabel, int lmode)
{
    FILE *f = NULL;
    pbf_head h;
    int32_t n[3], nt, day;
    int nzz = *nz < 1 ? 1 : *nz, ns = *nslice < 1 ? 1 : *nslice, t, ix, iy, k;
    char lab[49];
    (void)lfile; (void)lmode;
    if (mode[0] == 'A' || mode[0] == 'a') f = open_file(file, "r+b");
    if (f != NULL) {
        if (!pbf_read_head(f, &h, NULL, NULL)) { fclose(f); set_msg(msg, lmsg, "UTL_writePBF: not a binary grid file"); return; }
        if (h.nx != *nx || h.ny != *ny || h.nz != nzz) { fclose(f); set_msg(msg, lmsg, "UTL_writePBF: grid size differs from the file"); return; }
        nt = h.ntime;
        fseek(f, 0, SEEK_END);
    } else {
        double d[4] = {*nodata, *xmin, *ymin, *rot};
        f = open_file(file, "w+b");
        if (f == NULL) { set_msg(msg, lmsg, "UTL_writePBF: cannot create file"); return; }
        n[0] = *nx; n[1] = *ny; n[2] = nzz;
        fwrite(PBF_MAGIC, 1, 8, f);
        fwrite(n, sizeof n[0], 3, f);
        fwrite(d, sizeof d[0], 4, f);
        if (*nx > 1) fwrite(dx, sizeof(double), (size_t)(*nx - 1), f);
        if (*ny > 1) fwrite(dy, sizeof(double), (size_t)(*ny - 1), f);
        memset(lab, ' ', sizeof lab);
        memcpy(lab, label, strnlen(label, llabel < 49 ? (size_t)llabel : 49));
        fwrite(lab, 1, sizeof lab, f);
        h.ntime_pos = ftell(f);
        nt = 0;
        fwrite(&nt, sizeof nt, 1, f);
    }
    for (t = 0; t < ns; t++) {
        day = days[t];
        fwrite(&day, sizeof day, 1, f);
        for (iy = *ny - 1; iy >= 0; iy--)
            for (ix = 0; ix < *nx; ix++)
                for (k = 0; k < nzz; k++)
                    fwrite(&AT(a, ix, iy, t * nzz + k, *ny, nzz * ns), sizeof(double), 1, f);
    }
    nt += ns;
    fseek(f, h.ntime_pos, SEEK_SET);
    fwrite(&nt, sizeof nt, 1, f);
    if (ferror(f) | fclose(f)) set_msg(msg, lmsg, "UTL_writePBF: write error");
}

void UTL_readPBFSize(char **msg, double *xmin, double *ymin, double *rot, double *dx, double *dy,
                     int *nx, int *ny, int *nz, int *ntime, const char *file, int lmsg, int lfile)
{
    FILE *f = open_file(file, "rb");
    pbf_head h;
    (void)lfile;
    if (f == NULL) { set_msg(msg, lmsg, "UTL_readPBFSize: cannot open file"); return; }
    if (!pbf_read_head(f, &h, NULL, NULL)) { fclose(f); set_msg(msg, lmsg, "UTL_readPBFSize: not a binary grid file"); return; }
    fclose(f);
    *xmin = h.xmin; *ymin = h.ymin; *rot = h.rot;
    *dx = h.dx0; *dy = h.dy0;
    *nx = h.nx; *ny = h.ny; *nz = h.nz; *ntime = h.ntime;
}

/* All slices into a(nx, ny, ntime*nz), rows in file order (row 0 = north). */
void UTL_readPBF(double *nodata, int *nx, int *ny, int *nz, double *dx, double *dy,
                 double *xmin, double *ymin, double *rot, int *ntime, int *days, double *a,
                 char **msg, const char *file, int lmsg, int lfile)
{
    FILE *f = open_file(file, "rb");
    pbf_head h;
    int32_t day;
    int t, ix, iy, k, nt3;
    (void)lfile;
    if (f == NULL) { set_msg(msg, lmsg, "UTL_readPBF: cannot open file"); return; }
    if (!pbf_read_head(f, &h, NULL, NULL)) { fclose(f); set_msg(msg, lmsg, "UTL_readPBF: not a binary grid file"); return; }
    if ((*nx > 0 && *nx != h.nx) || (*ny > 0 && *ny != h.ny) || (*ntime > 0 && *ntime != h.ntime)) {
        fclose(f); set_msg(msg, lmsg, "UTL_readPBF: grid size differs from the array size"); return;
    }
    fseek(f, 8 + 3 * sizeof(int32_t) + 4 * sizeof(double), SEEK_SET);
    if (h.nx > 1 && fread(dx, sizeof(double), (size_t)(h.nx - 1), f) != (size_t)(h.nx - 1)) goto bad;
    if (h.ny > 1 && fread(dy, sizeof(double), (size_t)(h.ny - 1), f) != (size_t)(h.ny - 1)) goto bad;
    fseek(f, h.data_pos, SEEK_SET);
    nt3 = h.ntime * h.nz;
    for (t = 0; t < h.ntime; t++) {
        if (fread(&day, sizeof day, 1, f) != 1) goto bad;
        days[t] = day;
        for (iy = 0; iy < h.ny; iy++)
            for (ix = 0; ix < h.nx; ix++)
                for (k = 0; k < h.nz; k++)
                    if (fread(&AT(a, ix, iy, t * h.nz + k, h.ny, nt3), sizeof(double), 1, f) != 1) goto bad;
    }
    fclose(f);
    *nodata = h.nodata; *nx = h.nx; *ny = h.ny; *nz = h.nz;
    *xmin = h.xmin; *ymin = h.ymin; *rot = h.rot; *ntime = h.ntime;
    return;
bad:
    fclose(f);
    set_msg(msg, lmsg, "UTL_readPBF: file is cut short");
}

/* One layer of the grid as an uncompressed 32-bit float TIFF, rows north first,
   with the GeoTIFF pixel scale and tie point of the grid. */
static void tif_entry(FILE *f, uint16_t tag, uint16_t type, uint32_t count, uint32_t value)
{
    fwrite(&tag, 2, 1, f); fwrite(&type, 2, 1, f);
    fwrite(&count, 4, 1, f); fwrite(&value, 4, 1, f);
}

void UTL_writeTIFF_B(char **msg, const char *file, int *nx, int *ny, int *nz,
                     double *xsiz, double *ysiz, double *zsiz, double *xmn, double *ymn, double *zmn,
                     double *a, int *layer, int lmsg, int lfile)
{
    const uint16_t nent = 12;
    uint32_t w = (uint32_t)*nx, hgt = (uint32_t)*ny, ifd = 8;
    uint32_t scale_pos = ifd + 2 + nent * 12 + 4, tie_pos = scale_pos + 3 * 8, data_pos = tie_pos + 6 * 8;
    double scale[3] = {*xsiz, *ysiz, *zsiz};
    double tie[6] = {0, 0, 0, *xmn - *xsiz / 2, *ymn + (*ny - 1) * *ysiz + *ysiz / 2, *zmn};
    int ix, iy, nzz = *nz < 1 ? 1 : *nz, k = slice(layer, nzz);
    uint32_t zero = 0;
    FILE *f = open_file(file, "wb");
    (void)lfile;
    if (f == NULL) { set_msg(msg, lmsg, "UTL_writeTIFF_B: cannot create file"); return; }
    fwrite("II*\0", 1, 4, f);
    fwrite(&ifd, 4, 1, f);
    fwrite(&nent, 2, 1, f);
    tif_entry(f, 256, 4, 1, w);                 /* ImageWidth */
    tif_entry(f, 257, 4, 1, hgt);               /* ImageLength */
    tif_entry(f, 258, 3, 1, 32);                /* BitsPerSample */
    tif_entry(f, 259, 3, 1, 1);                 /* Compression: none */
    tif_entry(f, 262, 3, 1, 1);                 /* Photometric: BlackIsZero */
    tif_entry(f, 273, 4, 1, data_pos);          /* StripOffsets */
    tif_entry(f, 277, 3, 1, 1);                 /* SamplesPerPixel */
    tif_entry(f, 278, 4, 1, hgt);               /* RowsPerStrip */
    tif_entry(f, 279, 4, 1, w * hgt * 4);       /* StripByteCounts */
    tif_entry(f, 339, 3, 1, 3);                 /* SampleFormat: IEEE float */
    tif_entry(f, 33550, 12, 3, scale_pos);      /* ModelPixelScale */
    tif_entry(f, 33922, 12, 6, tie_pos);        /* ModelTiepoint */
    fwrite(&zero, 4, 1, f);
    fwrite(scale, 8, 3, f);
    fwrite(tie, 8, 6, f);
    for (iy = *ny - 1; iy >= 0; iy--)
        for (ix = 0; ix < *nx; ix++) {
            float v = (float)AT(a, ix, iy, k, *ny, nzz);
            fwrite(&v, 4, 1, f);
        }
    if (ferror(f) | fclose(f)) set_msg(msg, lmsg, "UTL_writeTIFF_B: write error");
}
