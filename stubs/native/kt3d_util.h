/* Stand-in for the native DLL kt3ddll (shared helpers of the stand-in routines).
   Calling convention, as the VB Declares in src/mPublics.Native.vb pass them:
   scalars and arrays by reference (pointer), a(ix,iy,k) passed as its first
   element, so element (ix,iy,k) of an (nx,ny,nz) array sits at ((ix*ny)+iy)*nz+k;
   the status text msg as char** (ByRef String, LPStr) with its length
   passed at the end; file names as NUL-terminated char*. */
#ifndef KT3D_UTIL_H
#define KT3D_UTIL_H
#include <stdio.h>

void set_msg(char **msg, int lmsg, const char *text);
FILE *open_file(const char *name, const char *mode);
void put_num(FILE *f, double v);
char *read_all(const char *name);

#endif
