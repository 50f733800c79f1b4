/*
 * Stand-in for the native CAD kernel (BelriZo32.dll / BelriZo64.dll) that the OblanorInterface
 * module calls by P/Invoke. The real kernel is a CAD system and renderer and is not rebuilt here:
 * this plain stand-in keeps the object table, the selection and the settings, does the small
 * geometry maths, runs Lua through Debian's liblua5.4, saves and opens projects as plain text and
 * reads and writes ini files, and keeps a plain orthographic view so that picking, snapping and
 * zooming compute from the pixel (nothing is drawn). Everything else is answered plainly in plain.c
 * (False, -1 for an id, 0 for a count, empty text). The licence entry points always refuse.
 */
#include "kernel.h"
#include <lua.h>
#include <lauxlib.h>
#include <lualib.h>

/* ------------------------------------------------------------------ strings */
char *u8(const uint16_t *s)
{
    size_t n = 0, i = 0, o = 0;
    if (!s) return strdup("");
    while (s[n]) n++;
    char *r = malloc(n * 3 + 1);
    for (i = 0; i < n; i++) {
        uint32_t c = s[i];
        if (c >= 0xD800 && c < 0xDC00 && i + 1 < n) { c = 0x10000 + ((c - 0xD800) << 10) + (s[i + 1] - 0xDC00); i++; }
        if (c < 0x80) r[o++] = (char)c;
        else if (c < 0x800) { r[o++] = 0xC0 | (c >> 6); r[o++] = 0x80 | (c & 0x3F); }
        else if (c < 0x10000) { r[o++] = 0xE0 | (c >> 12); r[o++] = 0x80 | ((c >> 6) & 0x3F); r[o++] = 0x80 | (c & 0x3F); }
        else { r = realloc(r, n * 4 + 1); r[o++] = 0xF0 | (c >> 18); r[o++] = 0x80 | ((c >> 12) & 0x3F); r[o++] = 0x80 | ((c >> 6) & 0x3F); r[o++] = 0x80 | (c & 0x3F); }
    }
    r[o] = 0;
    return r;
}

uint16_t *u16(const char *s)
{
    size_t n = strlen(s), o = 0;
    uint16_t *r = malloc((n + 1) * sizeof(uint16_t));
    const unsigned char *p = (const unsigned char *)s;
    while (*p) {
        uint32_t c = *p++;
        if (c >= 0xF0) { c = ((c & 7) << 18) | ((p[0] & 0x3F) << 12) | ((p[1] & 0x3F) << 6) | (p[2] & 0x3F); p += 3; }
        else if (c >= 0xE0) { c = ((c & 0xF) << 12) | ((p[0] & 0x3F) << 6) | (p[1] & 0x3F); p += 2; }
        else if (c >= 0xC0) { c = ((c & 0x1F) << 6) | (p[0] & 0x3F); p += 1; }
        if (c >= 0x10000) { c -= 0x10000; r[o++] = 0xD800 + (c >> 10); r[o++] = 0xDC00 + (c & 0x3FF); }
        else r[o++] = (uint16_t)c;
    }
    r[o] = 0;
    return r;
}

/* hands a UTF-16 copy of s to the caller, who releases it with OblanorFreeMemory */
int32_t put_str(void **p, const char *s)
{
    if (p) *p = u16(s ? s : "");
    return TRUE;
}

static void set_str(char **dst, const char *s) { free(*dst); *dst = strdup(s ? s : ""); }

int32_t OblanorFreeMemory(void *sB) { free(sB); return TRUE; }

/* ------------------------------------------------------------------ maths */
static double dot(const double *a, const double *b) { return a[0] * b[0] + a[1] * b[1] + a[2] * b[2]; }
static void cross(const double *a, const double *b, double *r)
{
    double t[3] = { a[1] * b[2] - a[2] * b[1], a[2] * b[0] - a[0] * b[2], a[0] * b[1] - a[1] * b[0] };
    memcpy(r, t, sizeof t);
}
static int normalize(double *v, double eps)
{
    double l = sqrt(dot(v, v));
    if (l < eps) return FALSE;
    v[0] /= l; v[1] /= l; v[2] /= l;
    return TRUE;
}
/* Rodrigues' rotation of v about the unit axis k */
static void rot_vec(double *v, const double *ax, double angDeg)
{
    double k[3] = { ax[0], ax[1], ax[2] }, c, s, kv[3], d;
    if (!normalize(k, 1e-12)) return;
    c = cos(angDeg * M_PI / 180.0); s = sin(angDeg * M_PI / 180.0);
    cross(k, v, kv); d = dot(k, v);
    for (int i = 0; i < 3; i++) v[i] = v[i] * c + kv[i] * s + k[i] * d * (1 - c);
}
static void rot_pnt(double *p, const double *o, const double *ax, double angDeg)
{
    double v[3] = { p[0] - o[0], p[1] - o[1], p[2] - o[2] };
    rot_vec(v, ax, angDeg);
    for (int i = 0; i < 3; i++) p[i] = o[i] + v[i];
}

/* the angle from VtS to VtE about VtAx (their common normal, given back, where VtAx is null); bDet
 * tells whether it is determined, that is whether neither vector lies along the axis */
int32_t OblanorGetVectorRotation(double *VtS, double *VtE, double *VtAx, double *dAngRotDeg, int32_t *bDet)
{
    double s[3] = { VtS[0], VtS[1], VtS[2] }, e[3] = { VtE[0], VtE[1], VtE[2] }, k[3] = { VtAx[0], VtAx[1], VtAx[2] }, c[3], ds, de;
    *bDet = FALSE;
    if (!normalize(k, 1e-9)) { cross(s, e, k); if (!normalize(k, 1e-9)) return FALSE; memcpy(VtAx, k, 24); }
    ds = dot(s, k); de = dot(e, k);
    for (int i = 0; i < 3; i++) { s[i] -= ds * k[i]; e[i] -= de * k[i]; }
    if (!normalize(s, 1e-9) || !normalize(e, 1e-9)) return FALSE;
    cross(s, e, c);
    *dAngRotDeg = atan2(dot(c, k), dot(s, e)) * 180 / M_PI;
    *bDet = TRUE;
    return TRUE;
}

/* a frame is 12 doubles: origin, X, Y, Z */
static const double IDENT[12] = { 0, 0, 0, 1, 0, 0, 0, 1, 0, 0, 0, 1 };
static void fr_set(double *f, const double *o, const double *x, const double *y, const double *z)
{
    memcpy(f, o, 24); memcpy(f + 3, x, 24); memcpy(f + 6, y, 24); memcpy(f + 9, z, 24);
}
static void fr_get(const double *f, double *o, double *x, double *y, double *z)
{
    memcpy(o, f, 24); memcpy(x, f + 3, 24); memcpy(y, f + 6, 24); memcpy(z, f + 9, 24);
}
static void vec_to_glob(double *v, const double *f)
{
    double r[3];
    for (int i = 0; i < 3; i++) r[i] = v[0] * f[3 + i] + v[1] * f[6 + i] + v[2] * f[9 + i];
    memcpy(v, r, 24);
}
static void vec_to_loc(double *v, const double *f)
{
    double r[3] = { dot(v, f + 3), dot(v, f + 6), dot(v, f + 9) };
    memcpy(v, r, 24);
}
static void pnt_to_glob(double *p, const double *f) { vec_to_glob(p, f); for (int i = 0; i < 3; i++) p[i] += f[i]; }
static void pnt_to_loc(double *p, const double *f) { for (int i = 0; i < 3; i++) p[i] -= f[i]; vec_to_loc(p, f); }
/* frame c given in frame f, expressed in f's parent */
static void fr_to_glob(double *c, const double *f)
{
    pnt_to_glob(c, f); vec_to_glob(c + 3, f); vec_to_glob(c + 6, f); vec_to_glob(c + 9, f);
}
static void fr_to_loc(double *c, const double *f)
{
    pnt_to_loc(c, f); vec_to_loc(c + 3, f); vec_to_loc(c + 6, f); vec_to_loc(c + 9, f);
}
static int fr_check(double *f)
{
    double m[3];
    if (!normalize(f + 3, 1e-3) || !normalize(f + 6, 1e-3) || !normalize(f + 9, 1e-3)) return FALSE;
    cross(f + 3, f + 6, m);
    return fabs(dot(f + 3, f + 6)) < 1e-8 && fabs(dot(f + 6, f + 9)) < 1e-8 && dot(m, f + 9) > 1 - 1e-6;
}

int32_t OblanorVectorNormalize(double *X, double *Y, double *Z, double dEps)
{
    double v[3] = { *X, *Y, *Z };
    if (!normalize(v, dEps)) return FALSE;
    *X = v[0]; *Y = v[1]; *Z = v[2];
    return TRUE;
}
#define V3 double v[3] = { *X, *Y, *Z }
#define OUT3 (*X = v[0], *Y = v[1], *Z = v[2], TRUE)
int32_t OblanorVectorRotate(double *X, double *Y, double *Z, double *VtAx, double dAngRotDeg)
{ V3; rot_vec(v, VtAx, dAngRotDeg); return OUT3; }
int32_t OblanorPointRotate(double *X, double *Y, double *Z, double *PtAx, double *VtAx, double dAngRotDeg)
{ V3; rot_pnt(v, PtAx, VtAx, dAngRotDeg); return OUT3; }
int32_t OblanorPointTranslate(double *X, double *Y, double *Z, double *VtMove)
{ *X += VtMove[0]; *Y += VtMove[1]; *Z += VtMove[2]; return TRUE; }
static void mirror(double *v, const double *n0, int isPoint, const double *on)
{
    double n[3] = { n0[0], n0[1], n0[2] }, d;
    if (!normalize(n, 1e-12)) return;
    d = isPoint ? (v[0] - on[0]) * n[0] + (v[1] - on[1]) * n[1] + (v[2] - on[2]) * n[2] : dot(v, n);
    for (int i = 0; i < 3; i++) v[i] -= 2 * d * n[i];
}
int32_t OblanorPointMirror(double *X, double *Y, double *Z, double *PtOn, double *VtNorm)
{ V3; mirror(v, VtNorm, 1, PtOn); return OUT3; }
int32_t OblanorVectorMirror(double *X, double *Y, double *Z, double *VtNorm)
{ V3; mirror(v, VtNorm, 0, NULL); return OUT3; }
static void shear(double *v, const double *n0, const double *dir, double c, int isPoint, const double *on)
{
    double n[3] = { n0[0], n0[1], n0[2] }, d;
    if (!normalize(n, 1e-12)) return;
    d = isPoint ? (v[0] - on[0]) * n[0] + (v[1] - on[1]) * n[1] + (v[2] - on[2]) * n[2] : dot(v, n);
    for (int i = 0; i < 3; i++) v[i] += c * d * dir[i];
}
int32_t OblanorPointShear(double *X, double *Y, double *Z, double *PtOn, double *VtNorm, double *VtDir, double dCoeff)
{ V3; shear(v, VtNorm, VtDir, dCoeff, 1, PtOn); return OUT3; }
int32_t OblanorVectorShear(double *X, double *Y, double *Z, double *VtNorm, double *VtDir, double dCoeff)
{ V3; shear(v, VtNorm, VtDir, dCoeff, 0, NULL); return OUT3; }
static void scale(double *v, const double *f0, double cx, double cy, double cz, int isPoint)
{
    double f[12];
    memcpy(f, f0, sizeof f);
    if (!isPoint) memset(f, 0, 24);
    pnt_to_loc(v, f); v[0] *= cx; v[1] *= cy; v[2] *= cz; pnt_to_glob(v, f);
}
int32_t OblanorPointScale(double *X, double *Y, double *Z, double *PtOrig, double *VtX, double *VtY, double *VtZ, double dCoeffX, double dCoeffY, double dCoeffZ)
{ V3; double f[12]; fr_set(f, PtOrig, VtX, VtY, VtZ); scale(v, f, dCoeffX, dCoeffY, dCoeffZ, 1); return OUT3; }
int32_t OblanorVectorScale(double *X, double *Y, double *Z, double *PtOrig, double *VtX, double *VtY, double *VtZ, double dCoeffX, double dCoeffY, double dCoeffZ)
{ V3; double f[12]; fr_set(f, PtOrig, VtX, VtY, VtZ); scale(v, f, dCoeffX, dCoeffY, dCoeffZ, 0); return OUT3; }
int32_t OblanorPointToGlob(double *X, double *Y, double *Z, double *PtOrig, double *VtX, double *VtY, double *VtZ)
{ V3; double f[12]; fr_set(f, PtOrig, VtX, VtY, VtZ); pnt_to_glob(v, f); return OUT3; }
int32_t OblanorPointToLoc(double *X, double *Y, double *Z, double *PtOrig, double *VtX, double *VtY, double *VtZ)
{ V3; double f[12]; fr_set(f, PtOrig, VtX, VtY, VtZ); pnt_to_loc(v, f); return OUT3; }
int32_t OblanorVectorToGlob(double *X, double *Y, double *Z, double *PtOrig, double *VtX, double *VtY, double *VtZ)
{ V3; double f[12]; fr_set(f, PtOrig, VtX, VtY, VtZ); vec_to_glob(v, f); return OUT3; }
int32_t OblanorVectorToLoc(double *X, double *Y, double *Z, double *PtOrig, double *VtX, double *VtY, double *VtZ)
{ V3; double f[12]; fr_set(f, PtOrig, VtX, VtY, VtZ); vec_to_loc(v, f); return OUT3; }
int32_t OblanorPointLocToLoc(double *X, double *Y, double *Z, double *PtO1, double *VtX1, double *VtY1, double *VtZ1, double *PtO2, double *VtX2, double *VtY2, double *VtZ2)
{ V3; double f1[12], f2[12]; fr_set(f1, PtO1, VtX1, VtY1, VtZ1); fr_set(f2, PtO2, VtX2, VtY2, VtZ2); pnt_to_glob(v, f1); pnt_to_loc(v, f2); return OUT3; }
int32_t OblanorVectorLocToLoc(double *X, double *Y, double *Z, double *PtO1, double *VtX1, double *VtY1, double *VtZ1, double *PtO2, double *VtX2, double *VtY2, double *VtZ2)
{ V3; double f1[12], f2[12]; fr_set(f1, PtO1, VtX1, VtY1, VtZ1); fr_set(f2, PtO2, VtX2, VtY2, VtZ2); vec_to_glob(v, f1); vec_to_loc(v, f2); return OUT3; }

/* frames: the first four arguments are the frame worked on */
#define FR double f[12]; fr_set(f, PtOrig, VtX, VtY, VtZ)
#define FR_OUT (fr_get(f, PtOrig, VtX, VtY, VtZ), TRUE)
int32_t OblanorFrameTranslate(double *PtOrig, double *VtX, double *VtY, double *VtZ, double *VtMove)
{ for (int i = 0; i < 3; i++) PtOrig[i] += VtMove[i]; return TRUE; }
int32_t OblanorFrameRotate(double *PtOrig, double *VtX, double *VtY, double *VtZ, double *PtAx, double *VtAx, double dAngRotDeg)
{ rot_pnt(PtOrig, PtAx, VtAx, dAngRotDeg); rot_vec(VtX, VtAx, dAngRotDeg); rot_vec(VtY, VtAx, dAngRotDeg); rot_vec(VtZ, VtAx, dAngRotDeg); return TRUE; }
int32_t OblanorFrameToGlob(double *PtOrig, double *VtX, double *VtY, double *VtZ, double *PtO1, double *VtX1, double *VtY1, double *VtZ1)
{ FR; double r[12]; fr_set(r, PtO1, VtX1, VtY1, VtZ1); fr_to_glob(f, r); return FR_OUT; }
int32_t OblanorFrameToLoc(double *PtOrig, double *VtX, double *VtY, double *VtZ, double *PtO1, double *VtX1, double *VtY1, double *VtZ1)
{ FR; double r[12]; fr_set(r, PtO1, VtX1, VtY1, VtZ1); fr_to_loc(f, r); return FR_OUT; }
int32_t OblanorFrameLocToLoc(double *PtOrig, double *VtX, double *VtY, double *VtZ, double *PtO1, double *VtX1, double *VtY1, double *VtZ1, double *PtO2, double *VtX2, double *VtY2, double *VtZ2)
{ FR; double r1[12], r2[12]; fr_set(r1, PtO1, VtX1, VtY1, VtZ1); fr_set(r2, PtO2, VtX2, VtY2, VtZ2); fr_to_glob(f, r1); fr_to_loc(f, r2); return FR_OUT; }
int32_t OblanorFrameFrom3Points(double *PtO, double *PtOnX, double *PtOnY, double *PtOrig, double *VtX, double *VtY, double *VtZ)
{
    double x[3], y[3], z[3];
    for (int i = 0; i < 3; i++) { x[i] = PtOnX[i] - PtO[i]; y[i] = PtOnY[i] - PtO[i]; }
    if (!normalize(x, 1e-6)) return FALSE;
    cross(x, y, z);
    if (!normalize(z, 1e-6)) return FALSE;
    cross(z, x, y);
    memcpy(PtOrig, PtO, 24); memcpy(VtX, x, 24); memcpy(VtY, y, 24); memcpy(VtZ, z, 24);
    return TRUE;
}
/* arbitrary axis algorithm of the OCS */
int32_t OblanorFrameOCS(double *PtO, double *VtDirZ, double *PtOrig, double *VtX, double *VtY, double *VtZ)
{
    double z[3] = { VtDirZ[0], VtDirZ[1], VtDirZ[2] }, x[3], y[3];
    static const double WY[3] = { 0, 1, 0 }, WZ[3] = { 0, 0, 1 };
    if (!normalize(z, 1e-6)) return FALSE;
    cross(fabs(z[0]) < 1.0 / 64 && fabs(z[1]) < 1.0 / 64 ? WY : WZ, z, x);
    normalize(x, 1e-12);
    cross(z, x, y);
    memcpy(PtOrig, PtO, 24); memcpy(VtX, x, 24); memcpy(VtY, y, 24); memcpy(VtZ, z, 24);
    return TRUE;
}
int32_t OblanorFrameGetType(double *PtOrig, double *VtX, double *VtY, double *VtZ)
{
    static const double T[6][9] = { { 1, 0, 0, 0, 1, 0, 0, 0, 1 }, { 1, 0, 0, 0, -1, 0, 0, 0, -1 }, { 1, 0, 0, 0, 0, 1, 0, -1, 0 },
                                    { -1, 0, 0, 0, 0, 1, 0, 1, 0 }, { 0, -1, 0, 0, 0, 1, -1, 0, 0 }, { 0, 1, 0, 0, 0, 1, 1, 0, 0 } };
    FR;
    if (!fr_check(f)) return 0;
    for (int t = 0; t < 6; t++) {
        int ok = 1;
        for (int i = 0; i < 9; i++) if (fabs(f[3 + i] - T[t][i]) > 1e-9) ok = 0;
        if (ok) return t + 1;
    }
    return 7;
}
static void box_corners_apply(double *PtMin, double *PtMax, void (*fn)(double *, const double *), const double *f)
{
    double mn[3] = { 1e30, 1e30, 1e30 }, mx[3] = { -1e30, -1e30, -1e30 };
    for (int c = 0; c < 8; c++) {
        double p[3] = { c & 1 ? PtMax[0] : PtMin[0], c & 2 ? PtMax[1] : PtMin[1], c & 4 ? PtMax[2] : PtMin[2] };
        fn(p, f);
        for (int i = 0; i < 3; i++) { if (p[i] < mn[i]) mn[i] = p[i]; if (p[i] > mx[i]) mx[i] = p[i]; }
    }
    memcpy(PtMin, mn, 24); memcpy(PtMax, mx, 24);
}
int32_t OblanorBBoxTranslate(double *PtMin, double *PtMax, double *VtMove)
{ for (int i = 0; i < 3; i++) { PtMin[i] += VtMove[i]; PtMax[i] += VtMove[i]; } return TRUE; }
int32_t OblanorBBoxToGlob(double *PtMin, double *PtMax, double *PtO1, double *VtX1, double *VtY1, double *VtZ1)
{ double f[12]; fr_set(f, PtO1, VtX1, VtY1, VtZ1); box_corners_apply(PtMin, PtMax, pnt_to_glob, f); return TRUE; }
int32_t OblanorBBoxToLoc(double *PtMin, double *PtMax, double *PtO1, double *VtX1, double *VtY1, double *VtZ1)
{ double f[12]; fr_set(f, PtO1, VtX1, VtY1, VtZ1); box_corners_apply(PtMin, PtMax, pnt_to_loc, f); return TRUE; }
int32_t OblanorBBoxLocToLoc(double *PtMin, double *PtMax, double *PtO1, double *VtX1, double *VtY1, double *VtZ1, double *PtO2, double *VtX2, double *VtY2, double *VtZ2)
{ OblanorBBoxToGlob(PtMin, PtMax, PtO1, VtX1, VtY1, VtZ1); return OblanorBBoxToLoc(PtMin, PtMax, PtO2, VtX2, VtY2, VtZ2); }
static void rot_about(double *p, const double *f) { rot_pnt(p, f, f + 3, f[6]); }
int32_t OblanorBBoxRotate(double *PtMin, double *PtMax, double *PtAx, double *VtAx, double dAngRotDeg)
{ double f[7] = { PtAx[0], PtAx[1], PtAx[2], VtAx[0], VtAx[1], VtAx[2], dAngRotDeg }; box_corners_apply(PtMin, PtMax, rot_about, f); return TRUE; }

/* ------------------------------------------------------------------ object table */
typedef struct { char *key, *val; } Info;
typedef struct {
    int alive, type, parent, level, mode, status, mark, hasCol, col[4], sel;
    int first, last, next, prev;
    char *name, *text;
    int ninfo; Info *info;
    int npts; double *pts;            /* points in the parent's frame */
    int nnum; double *num;
    double fr[12];                    /* groups and geo frames: frame in the parent's frame */
} Obj;
typedef struct {
    int used, nobj, cap; Obj *o;
    int currPart, currLayer, modified, modEnabled;
    int *sel, nsel, selIt;
    char *path;
} Db;

static Db ctx[16];
static int cur = 0;
#define DB (&ctx[cur])
static double gridFr[12] = { 0, 0, 0, 1, 0, 0, 0, 1, 0, 0, 0, 1 };

static void obj_free(Obj *o)
{
    free(o->name); free(o->text); free(o->pts); free(o->num);
    for (int k = 0; k < o->ninfo; k++) { free(o->info[k].key); free(o->info[k].val); }
    free(o->info);
    memset(o, 0, sizeof *o);
}
static void db_reset(Db *d)
{
    for (int i = 0; i < d->nobj; i++) obj_free(&d->o[i]);
    free(d->o); free(d->sel); free(d->path);
    memset(d, 0, sizeof *d);
    d->used = 1; d->cap = 64; d->o = calloc(d->cap, sizeof(Obj)); d->nobj = 1;
    d->o[0] = (Obj){ .alive = 1, .type = GT_GROUP, .parent = -1, .level = 1, .mode = 1, .status = 1, .first = -1, .last = -1, .next = -1, .prev = -1 };
    memcpy(d->o[0].fr, IDENT, sizeof IDENT);
    d->currPart = d->currLayer = -1; d->modEnabled = 1;
    d->path = strdup("");
}
static void ensure_db(void) { if (!DB->used) db_reset(DB); }
static void touch(void) { if (DB->modEnabled) DB->modified = 1; }

Obj *get(int id)
{
    ensure_db();
    if (id < 0 || id >= DB->nobj || !DB->o[id].alive) return NULL;
    return &DB->o[id];
}
int is_group(int id) { Obj *o = get(id); return o && o->type == GT_GROUP; }

/* the special ids name the current part or layer */
static int resolve(int id)
{
    ensure_db();
    if (id == GID_CURRPART) return DB->currPart;
    if (id == GID_CURRLAYER) return DB->currLayer;
    return id;
}

static void unlink_obj(int id)
{
    Obj *o = &DB->o[id], *p = &DB->o[o->parent];
    if (o->prev >= 0) DB->o[o->prev].next = o->next; else p->first = o->next;
    if (o->next >= 0) DB->o[o->next].prev = o->prev; else p->last = o->prev;
    o->next = o->prev = -1;
}
/* puts id under parent (pos FIRST_SON / LAST_SON) or beside ref (BEFORE / AFTER) */
static int link_obj(int id, int ref, int pos)
{
    Obj *o = &DB->o[id];
    int parent = (pos == POS_BEFORE || pos == POS_AFTER) ? DB->o[ref].parent : ref;
    if (parent < 0) return FALSE;
    Obj *p = &DB->o[parent];
    o->parent = parent;
    if (pos == POS_FIRST_SON || (pos == POS_BEFORE && DB->o[ref].prev < 0)) {
        o->prev = -1; o->next = p->first;
        if (p->first >= 0) DB->o[p->first].prev = id; else p->last = id;
        p->first = id;
    } else if (pos == POS_BEFORE) {
        int pr = DB->o[ref].prev;
        o->prev = pr; o->next = ref; DB->o[pr].next = id; DB->o[ref].prev = id;
    } else if (pos == POS_AFTER && DB->o[ref].next >= 0) {
        int nx = DB->o[ref].next;
        o->prev = ref; o->next = nx; DB->o[ref].next = id; DB->o[nx].prev = id;
    } else {
        o->next = -1; o->prev = p->last;
        if (p->last >= 0) DB->o[p->last].next = id; else p->first = id;
        p->last = id;
    }
    return TRUE;
}

int new_obj(int parent, int type)
{
    parent = resolve(parent);
    if (!is_group(parent)) return -1;
    if (DB->nobj == DB->cap) { DB->cap *= 2; DB->o = realloc(DB->o, DB->cap * sizeof(Obj)); }
    int id = DB->nobj++;
    Obj *o = &DB->o[id];
    *o = (Obj){ .alive = 1, .type = type, .level = 1, .mode = 1, .status = 1, .first = -1, .last = -1, .next = -1, .prev = -1 };
    memcpy(o->fr, IDENT, sizeof IDENT);
    link_obj(id, parent, POS_LAST_SON);
    touch();
    return id;
}

/* global frame of a group (or of the group holding an object); -3 is the grid, 0 and -1 global */
void glob_frame(int id, double *f)
{
    memcpy(f, IDENT, sizeof IDENT);
    if (id == GID_GRID) { memcpy(f, gridFr, sizeof gridFr); return; }
    Obj *o = get(resolve(id));
    if (!o) return;
    if (o->type != GT_GROUP) { glob_frame(o->parent, f); return; }
    for (int g = resolve(id); g > 0; g = DB->o[g].parent) fr_to_glob(f, DB->o[g].fr);
}
/* frame in which a caller gives coordinates for an object under parent */
static void ref_frame(int parent, int refType, double *f)
{
    if (refType == RT_GLOB) memcpy(f, IDENT, sizeof IDENT);
    else if (refType == RT_GRID) memcpy(f, gridFr, sizeof gridFr);
    else glob_frame(parent, f);
}

/* adds a point given in refType coordinates to object id, stored in its parent's frame */
void add_pnt(int id, const double *p, int refType)
{
    Obj *o = &DB->o[id];
    double q[3] = { p[0], p[1], p[2] }, f[12], g[12];
    ref_frame(o->parent, refType, f); glob_frame(o->parent, g);
    pnt_to_glob(q, f); pnt_to_loc(q, g);
    o->pts = realloc(o->pts, (o->npts + 1) * 3 * sizeof(double));
    memcpy(o->pts + 3 * o->npts++, q, 24);
}
void add_num(int id, double d)
{
    Obj *o = &DB->o[id];
    o->num = realloc(o->num, (o->nnum + 1) * sizeof(double));
    o->num[o->nnum++] = d;
}
void set_text(int id, const uint16_t *s) { char *t = u8(s); free(DB->o[id].text); DB->o[id].text = t; }

/* a new object of type under parent, holding the given points (n of them) */
int create(int parent, int type, int refType, int n, ...)
{
    int id = new_obj(parent, type);
    if (id < 0) return -1;
    va_list ap;
    va_start(ap, n);
    for (int i = 0; i < n; i++) add_pnt(id, va_arg(ap, double *), refType);
    va_end(ap);
    return id;
}

int32_t OblanorCreateGroup(int32_t nParentId, double *ptOrig, double *vtVersX, double *vtVersY, double *vtVersZ, int32_t nRefType)
{
    double f[12], r[12], g[12];
    fr_set(f, ptOrig, vtVersX, vtVersY, vtVersZ);
    if (!fr_check(f)) return -1;
    int id = new_obj(nParentId, GT_GROUP);
    if (id < 0) return -1;
    ref_frame(DB->o[id].parent, nRefType, r); glob_frame(DB->o[id].parent, g);
    fr_to_glob(f, r); fr_to_loc(f, g);
    memcpy(DB->o[id].fr, f, sizeof f);
    return id;
}
int32_t OblanorCreateGeoFrame(int32_t nParentId, double *ptOrig, double *vtVersX, double *vtVersY, double *vtVersZ, int32_t nRefType)
{
    int id = OblanorCreateGroup(nParentId, ptOrig, vtVersX, vtVersY, vtVersZ, nRefType);
    if (id >= 0) DB->o[id].type = GT_GEO_FRAME;
    return id;
}

/* transforms every point of an object, or of everything in a group, in global coordinates */
typedef void (*XForm)(double *p, const void *a);
static void xform(int id, XForm fn, const void *a)
{
    Obj *o = get(id);
    if (!o) return;
    if (o->type == GT_GROUP) { for (int c = o->first; c >= 0; c = DB->o[c].next) xform(c, fn, a); return; }
    double g[12];
    glob_frame(o->parent, g);
    for (int i = 0; i < o->npts; i++) {
        double *p = o->pts + 3 * i;
        pnt_to_glob(p, g); fn(p, a); pnt_to_loc(p, g);
    }
}
/* runs fn on id, or on each selected object for GDB_ID.SEL */
static int for_ids(int id, XForm fn, const void *a)
{
    id = resolve(id);
    if (id == GID_SEL) { for (int i = 0; i < DB->nsel; i++) xform(DB->sel[i], fn, a); }
    else if (!get(id)) return FALSE;
    else xform(id, fn, a);
    touch();
    return TRUE;
}
static void xf_move(double *p, const void *a) { const double *v = a; for (int i = 0; i < 3; i++) p[i] += v[i]; }
static void xf_rot(double *p, const void *a) { const double *f = a; rot_pnt(p, f, f + 3, f[6]); }
static void xf_mirror(double *p, const void *a) { const double *f = a; mirror(p, f + 3, 1, f); }
static void xf_scale(double *p, const void *a) { const double *f = a; scale(p, f, f[12], f[13], f[14], 1); }
static void xf_shear(double *p, const void *a) { const double *f = a; shear(p, f + 3, f + 6, f[9], 1, f); }

/* a point or vector of the caller's reference frame, made global */
static int parent_of(int id) { Obj *o = get(resolve(id)); return o ? o->parent : 0; }
static void glob_pnt(double *p, int id, int refType) { double f[12]; ref_frame(parent_of(id), refType, f); pnt_to_glob(p, f); }
static void glob_vec(double *v, int id, int refType) { double f[12]; ref_frame(parent_of(id), refType, f); vec_to_glob(v, f); }

int32_t OblanorMove(int32_t nId, double *VtMove, int32_t nRefType)
{ double v[3] = { VtMove[0], VtMove[1], VtMove[2] }; glob_vec(v, nId, nRefType); return for_ids(nId, xf_move, v); }
int32_t OblanorRotate(int32_t nId, double *PtAx, double *VtAx, double dAngRotDeg, int32_t nRefType)
{ double a[7] = { PtAx[0], PtAx[1], PtAx[2], VtAx[0], VtAx[1], VtAx[2], dAngRotDeg }; glob_pnt(a, nId, nRefType); glob_vec(a + 3, nId, nRefType); return for_ids(nId, xf_rot, a); }
int32_t OblanorMirror(int32_t nId, double *PtOn, double *VtNorm, int32_t nRefType)
{ double a[6] = { PtOn[0], PtOn[1], PtOn[2], VtNorm[0], VtNorm[1], VtNorm[2] }; glob_pnt(a, nId, nRefType); glob_vec(a + 3, nId, nRefType); return for_ids(nId, xf_mirror, a); }
int32_t OblanorScale(int32_t nId, double *ptOrig, double *vtVersX, double *vtVersY, double *vtVersZ, double dCoeffX, double dCoeffY, double dCoeffZ, int32_t nRefType)
{
    double a[15], r[12];
    fr_set(a, ptOrig, vtVersX, vtVersY, vtVersZ);
    ref_frame(parent_of(nId), nRefType, r);
    fr_to_glob(a, r);
    a[12] = dCoeffX; a[13] = dCoeffY; a[14] = dCoeffZ;
    return for_ids(nId, xf_scale, a);
}
int32_t OblanorShear(int32_t nId, double *PtOn, double *VtNorm, double *VtDir, double dCoeff, int32_t nRefType)
{ double a[10] = { PtOn[0], PtOn[1], PtOn[2], VtNorm[0], VtNorm[1], VtNorm[2], VtDir[0], VtDir[1], VtDir[2], dCoeff }; glob_pnt(a, nId, nRefType); glob_vec(a + 3, nId, nRefType); glob_vec(a + 6, nId, nRefType); return for_ids(nId, xf_shear, a); }
int32_t OblanorMoveGroup(int32_t nId, double *VtMove) { return OblanorMove(nId, VtMove, RT_GLOB); }
int32_t OblanorRotateGroup(int32_t nId, double *PtAx, double *VtAx, double dAngRotDeg) { return OblanorRotate(nId, PtAx, VtAx, dAngRotDeg, RT_GLOB); }
int32_t OblanorMirrorGroup(int32_t nId, double *PtOn, double *VtNorm) { return OblanorMirror(nId, PtOn, VtNorm, RT_GLOB); }
int32_t OblanorScaleGroup(int32_t nId, double *ptOrig, double *vtVersX, double *vtVersY, double *vtVersZ, double dCoeffX, double dCoeffY, double dCoeffZ)
{ return OblanorScale(nId, ptOrig, vtVersX, vtVersY, vtVersZ, dCoeffX, dCoeffY, dCoeffZ, RT_GLOB); }

/* point of an object expressed in the frame of nRefId */
static int obj_pnt(int id, int nRefId, int last, double *PtP)
{
    Obj *o = get(resolve(id));
    if (!o || o->npts == 0) return FALSE;
    double p[3], g[12], r[12];
    memcpy(p, o->pts + 3 * (last ? o->npts - 1 : 0), 24);
    glob_frame(o->parent, g); glob_frame(nRefId, r);
    pnt_to_glob(p, g); pnt_to_loc(p, r);
    memcpy(PtP, p, 24);
    return TRUE;
}
int32_t OblanorStartPoint(int32_t nId, int32_t nRefId, double *PtP) { return obj_pnt(nId, nRefId, 0, PtP); }
int32_t OblanorEndPoint(int32_t nId, int32_t nRefId, double *PtP) { return obj_pnt(nId, nRefId, 1, PtP); }

int32_t OblanorPointToIdGlob(double *PtP, int32_t nId) { double f[12]; glob_frame(nId, f); pnt_to_glob(PtP, f); return TRUE; }
int32_t OblanorPointToIdLoc(double *PtP, int32_t nId) { double f[12]; glob_frame(nId, f); pnt_to_loc(PtP, f); return TRUE; }
int32_t OblanorVectorToIdGlob(double *VtV, int32_t nId) { double f[12]; glob_frame(nId, f); vec_to_glob(VtV, f); return TRUE; }
int32_t OblanorVectorToIdLoc(double *VtV, int32_t nId) { double f[12]; glob_frame(nId, f); vec_to_loc(VtV, f); return TRUE; }
static int32_t frame_of(int32_t nId, double *O, double *X, double *Y, double *Z)
{
    Obj *o = get(resolve(nId));
    if (!o && nId != GID_GRID) return FALSE;
    double f[12];
    glob_frame(nId, f);
    if (o && o->type == GT_GEO_FRAME) { memcpy(f, o->fr, sizeof f); double g[12]; glob_frame(o->parent, g); fr_to_glob(f, g); }
    fr_get(f, O, X, Y, Z);
    return TRUE;
}
int32_t OblanorGetGlobFrame(int32_t nId, double *PtOrig, double *VersX, double *VersY, double *VersZ) { return frame_of(nId, PtOrig, VersX, VersY, VersZ); }
int32_t OblanorGetGroupGlobFrame(int32_t nGroupId, double *PtOrig, double *VersX, double *VersY, double *VersZ)
{ return is_group(resolve(nGroupId)) && frame_of(nGroupId, PtOrig, VersX, VersY, VersZ); }
int32_t OblanorFrame(int32_t nId, int32_t nRefId, double *ptO, double *vtI, double *vtJ, double *vtK)
{
    double f[12], r[12];
    if (!frame_of(nId, ptO, vtI, vtJ, vtK)) return FALSE;
    fr_set(f, ptO, vtI, vtJ, vtK); glob_frame(nRefId, r); fr_to_loc(f, r); fr_get(f, ptO, vtI, vtJ, vtK);
    return TRUE;
}
int32_t OblanorChangeGroupFrame(int32_t nId, double *ptOrig, double *vtVersX, double *vtVersY, double *vtVersZ, int32_t nRefType)
{
    Obj *o = get(resolve(nId));
    double f[12], r[12], g[12];
    if (!o || o->type != GT_GROUP || nId == 0) return FALSE;
    fr_set(f, ptOrig, vtVersX, vtVersY, vtVersZ);
    if (!fr_check(f)) return FALSE;
    ref_frame(o->parent, nRefType, r); glob_frame(o->parent, g);
    fr_to_glob(f, r); fr_to_loc(f, g);
    memcpy(o->fr, f, sizeof f);
    touch();
    return TRUE;
}
int32_t OblanorGetGridFrame(double *ptOrig, double *vtVersX, double *vtVersY, double *vtVersZ) { fr_get(gridFr, ptOrig, vtVersX, vtVersY, vtVersZ); return TRUE; }
int32_t OblanorSetGridFrame(double *ptOrig, double *vtVersX, double *vtVersY, double *vtVersZ)
{
    double f[12];
    fr_set(f, ptOrig, vtVersX, vtVersY, vtVersZ);
    if (!fr_check(f)) return FALSE;
    memcpy(gridFr, f, sizeof f);
    return TRUE;
}

/* bounding box of the points of an object or group, in the frame of nRefId */
static void bbox_add(int id, const double *r, double *mn, double *mx)
{
    Obj *o = get(id);
    if (!o) return;
    if (o->type == GT_GROUP) { for (int c = o->first; c >= 0; c = DB->o[c].next) bbox_add(c, r, mn, mx); return; }
    double g[12];
    glob_frame(o->parent, g);
    for (int i = 0; i < o->npts; i++) {
        double p[3];
        memcpy(p, o->pts + 3 * i, 24); pnt_to_glob(p, g); pnt_to_loc(p, r);
        for (int k = 0; k < 3; k++) { if (p[k] < mn[k]) mn[k] = p[k]; if (p[k] > mx[k]) mx[k] = p[k]; }
    }
}
static int bbox(int id, const double *r, double *PtMin, double *PtMax)
{
    double mn[3] = { 1e30, 1e30, 1e30 }, mx[3] = { -1e30, -1e30, -1e30 };
    id = resolve(id);
    if (id == GID_SEL) { for (int i = 0; i < DB->nsel; i++) bbox_add(DB->sel[i], r, mn, mx); }
    else if (!get(id)) return FALSE;
    else bbox_add(id, r, mn, mx);
    memcpy(PtMin, mn, 24); memcpy(PtMax, mx, 24);
    return TRUE;
}
int32_t OblanorGetBBoxGlob(int32_t nId, int32_t nFlag, double *PtMin, double *PtMax) { return bbox(nId, IDENT, PtMin, PtMax); }
int32_t OblanorGetBBox(int32_t nId, int32_t nFlag, double *PtMin, double *PtMax)
{ double r[12]; Obj *o = get(resolve(nId)); glob_frame(o ? (o->type == GT_GROUP ? resolve(nId) : o->parent) : 0, r); return bbox(nId, r, PtMin, PtMax); }
int32_t OblanorGetBBoxRef(int32_t nId, int32_t nFlag, double *OrigR, double *VersX, double *VersY, double *VersZ, double *PtMin, double *PtMax)
{ double r[12]; fr_set(r, OrigR, VersX, VersY, VersZ); return bbox(nId, r, PtMin, PtMax); }

/* ------------------------------------------------------------------ table walks */
int32_t OblanorExistsObj(int32_t nId) { return get(resolve(nId)) != NULL; }
int32_t OblanorGetType(int32_t nId) { Obj *o = get(resolve(nId)); return o ? o->type : GT_NONE; }
int32_t OblanorGetParent(int32_t nId) { Obj *o = get(resolve(nId)); return o ? o->parent : -1; }
int32_t OblanorGetFirstInGroup(int32_t nGroupId) { Obj *o = get(resolve(nGroupId)); return o ? o->first : -1; }
int32_t OblanorGetLastInGroup(int32_t nGroupId) { Obj *o = get(resolve(nGroupId)); return o ? o->last : -1; }
int32_t OblanorGetNext(int32_t nId) { Obj *o = get(nId); return o ? o->next : -1; }
int32_t OblanorGetPrev(int32_t nId) { Obj *o = get(nId); return o ? o->prev : -1; }
static int next_group(int id, int fwd)
{
    while (id >= 0 && DB->o[id].type != GT_GROUP) id = fwd ? DB->o[id].next : DB->o[id].prev;
    return id;
}
int32_t OblanorGetFirstGroupInGroup(int32_t nGroupId) { Obj *o = get(resolve(nGroupId)); return o ? next_group(o->first, 1) : -1; }
int32_t OblanorGetLastGroupInGroup(int32_t nGroupId) { Obj *o = get(resolve(nGroupId)); return o ? next_group(o->last, 0) : -1; }
int32_t OblanorGetNextGroup(int32_t nId) { Obj *o = get(nId); return o ? next_group(o->next, 1) : -1; }
int32_t OblanorGetPrevGroup(int32_t nId) { Obj *o = get(nId); return o ? next_group(o->prev, 0) : -1; }

/* parts are the groups under the root, layers the groups under a part */
static int visible_group(int id, int fwd, int onlyVisible)
{
    for (id = next_group(id, fwd); id >= 0 && onlyVisible && DB->o[id].status == 0; id = next_group(fwd ? DB->o[id].next : DB->o[id].prev, fwd));
    return id;
}
int32_t OblanorIsPart(int32_t nPartId) { Obj *o = get(nPartId); return o && nPartId > 0 && o->type == GT_GROUP && o->parent == 0; }
int32_t OblanorIsLayer(int32_t nLayerId) { Obj *o = get(nLayerId); return o && o->type == GT_GROUP && OblanorIsPart(o->parent); }
int32_t OblanorGetFirstPart(int32_t bOnlyVisible) { ensure_db(); return visible_group(DB->o[0].first, 1, bOnlyVisible); }
int32_t OblanorGetLastPart(int32_t bOnlyVisible) { ensure_db(); return visible_group(DB->o[0].last, 0, bOnlyVisible); }
int32_t OblanorGetNextPart(int32_t nPartId, int32_t bOnlyVisible) { return OblanorIsPart(nPartId) ? visible_group(DB->o[nPartId].next, 1, bOnlyVisible) : -1; }
int32_t OblanorGetPrevPart(int32_t nPartId, int32_t bOnlyVisible) { return OblanorIsPart(nPartId) ? visible_group(DB->o[nPartId].prev, 0, bOnlyVisible) : -1; }
int32_t OblanorGetPartCount(int32_t bOnlyVisible) { int n = 0; for (int p = OblanorGetFirstPart(bOnlyVisible); p >= 0; p = OblanorGetNextPart(p, bOnlyVisible)) n++; return n; }
int32_t OblanorGetFirstLayer(int32_t nPartId, int32_t bOnlyVisible) { nPartId = resolve(nPartId); return OblanorIsPart(nPartId) ? visible_group(DB->o[nPartId].first, 1, bOnlyVisible) : -1; }
int32_t OblanorGetLastLayer(int32_t nPartId, int32_t bOnlyVisible) { nPartId = resolve(nPartId); return OblanorIsPart(nPartId) ? visible_group(DB->o[nPartId].last, 0, bOnlyVisible) : -1; }
int32_t OblanorGetNextLayer(int32_t nLayerId, int32_t bOnlyVisible) { return OblanorIsLayer(nLayerId) ? visible_group(DB->o[nLayerId].next, 1, bOnlyVisible) : -1; }
int32_t OblanorGetPrevLayer(int32_t nLayerId, int32_t bOnlyVisible) { return OblanorIsLayer(nLayerId) ? visible_group(DB->o[nLayerId].prev, 0, bOnlyVisible) : -1; }
int32_t OblanorGetCurrPart(void) { ensure_db(); return DB->currPart; }
int32_t OblanorGetCurrLayer(void) { ensure_db(); return DB->currLayer; }
int32_t OblanorSetCurrPartLayer(int32_t nPartId, int32_t nLayerId)
{
    if (!OblanorIsPart(nPartId)) return FALSE;
    if (nLayerId != -1 && !(OblanorIsLayer(nLayerId) && DB->o[nLayerId].parent == nPartId)) return FALSE;
    DB->currPart = nPartId; DB->currLayer = nLayerId;
    return TRUE;
}
int32_t OblanorResetCurrPartLayer(void) { ensure_db(); DB->currPart = DB->currLayer = -1; return TRUE; }
int32_t OblanorGetGroupObjs(int32_t nGroupId) { Obj *o = get(resolve(nGroupId)); int n = 0; if (o) for (int c = o->first; c >= 0; c = DB->o[c].next) n++; return n; }

/* names, searched after the Ansi conversion of the Declare */
static int name_is(int id, const char *s) { return id >= 0 && DB->o[id].name && strcmp(DB->o[id].name, s) == 0; }
int32_t OblanorGetFirstNameInGroup(int32_t nGroupId, const char *sName)
{ Obj *o = get(resolve(nGroupId)); int c = o ? o->first : -1; while (c >= 0 && !name_is(c, sName)) c = DB->o[c].next; return c; }
int32_t OblanorGetLastNameInGroup(int32_t nGroupId, const char *sName)
{ Obj *o = get(resolve(nGroupId)); int c = o ? o->last : -1; while (c >= 0 && !name_is(c, sName)) c = DB->o[c].prev; return c; }
int32_t OblanorGetNextName(int32_t nId, const char *sName)
{ Obj *o = get(nId); int c = o ? o->next : -1; while (c >= 0 && !name_is(c, sName)) c = DB->o[c].next; return c; }
int32_t OblanorGetPrevName(int32_t nId, const char *sName)
{ Obj *o = get(nId); int c = o ? o->prev : -1; while (c >= 0 && !name_is(c, sName)) c = DB->o[c].prev; return c; }
int32_t OblanorSetName(int32_t nId, const uint16_t *sName) { Obj *o = get(resolve(nId)); if (!o) return FALSE; free(o->name); o->name = u8(sName); touch(); return TRUE; }
int32_t OblanorGetName(int32_t nId, void **pName) { Obj *o = get(resolve(nId)); if (pName) *pName = NULL; return o && o->name && put_str(pName, o->name); }
int32_t OblanorExistsName(int32_t nId) { Obj *o = get(resolve(nId)); return o && o->name && *o->name; }
int32_t OblanorRemoveName(int32_t nId) { Obj *o = get(resolve(nId)); if (!o) return FALSE; free(o->name); o->name = NULL; return TRUE; }

/* attributes */
#define ATTR_GET(fn, field) int32_t fn(int32_t nId, int32_t *pv) { Obj *o = get(resolve(nId)); if (!o) return FALSE; *pv = o->field; return TRUE; }
/* GDB_ID.SEL names each selected object */
#define FOR_SEL(call) if (resolve(nId) == GID_SEL) { for (int i = 0; i < DB->nsel; i++) { int nId = DB->sel[i]; call; } return TRUE; }
#define ATTR_SET(fn, field) int32_t fn(int32_t nId, int32_t v) { FOR_SEL(fn(nId, v)) Obj *o = get(resolve(nId)); if (!o) return FALSE; o->field = v; touch(); return TRUE; }
ATTR_GET(OblanorGetLevel, level)
ATTR_GET(OblanorGetMode, mode)
ATTR_GET(OblanorGetStatus, status)
ATTR_GET(OblanorGetMark, mark)
ATTR_SET(OblanorSetLevel, level)
ATTR_SET(OblanorSetMode, mode)
ATTR_SET(OblanorSetStatus, status)
ATTR_SET(OblanorSetMark, mark)
int32_t OblanorResetMark(int32_t nId) { return OblanorSetMark(nId, 0); }
int32_t OblanorRevertLevel(int32_t nId) { return OblanorSetLevel(nId, 1); }
int32_t OblanorRevertMode(int32_t nId) { return OblanorSetMode(nId, 1); }
int32_t OblanorRevertStatus(int32_t nId) { return OblanorSetStatus(nId, 1); }
int32_t OblanorGetCalcLevel(int32_t nId, int32_t *nLevel) { Obj *o = get(resolve(nId)); if (!o) return FALSE; *nLevel = o->level; return TRUE; }
int32_t OblanorGetCalcMode(int32_t nId, int32_t *nMode) { Obj *o = get(resolve(nId)); if (!o) return FALSE; *nMode = o->mode; return TRUE; }
int32_t OblanorGetCalcStatus(int32_t nId, int32_t *nStat)
{ Obj *o = get(resolve(nId)); if (!o) return FALSE; *nStat = o->status; for (int p = o->parent; p > 0 && *nStat; p = DB->o[p].parent) if (!DB->o[p].status) *nStat = 0; return TRUE; }
int32_t OblanorGetCalcMark(int32_t nId, int32_t *bMark) { Obj *o = get(resolve(nId)); if (!o) return FALSE; *bMark = o->mark; return TRUE; }
int32_t OblanorSetColor(int32_t nId, int32_t *ColObj, int32_t bSetAlpha)
{
    FOR_SEL(OblanorSetColor(nId, ColObj, bSetAlpha))
    Obj *o = get(resolve(nId));
    if (!o) return FALSE;
    int a = o->hasCol ? o->col[3] : 100;
    memcpy(o->col, ColObj, 16);
    if (!bSetAlpha) o->col[3] = a;
    o->hasCol = 1; touch();
    return TRUE;
}
int32_t OblanorGetColor(int32_t nId, int32_t *ColObj) { Obj *o = get(resolve(nId)); if (!o || !o->hasCol) return FALSE; memcpy(ColObj, o->col, 16); return TRUE; }
int32_t OblanorResetColor(int32_t nId) { FOR_SEL(OblanorResetColor(nId)) Obj *o = get(resolve(nId)); if (!o) return FALSE; o->hasCol = 0; touch(); return TRUE; }
int32_t OblanorGetCalcColor(int32_t nId, int32_t *ColObj)
{
    for (int id = resolve(nId); id >= 0 && get(id); id = DB->o[id].parent)
        if (DB->o[id].hasCol) { memcpy(ColObj, DB->o[id].col, 16); return TRUE; }
    return FALSE;
}

/* info key / value pairs, kept as text */
static Info *info_find(Obj *o, const char *k) { for (int i = 0; i < o->ninfo; i++) if (!strcmp(o->info[i].key, k)) return &o->info[i]; return NULL; }
int info_set(int nId, const uint16_t *sKey, const char *val)
{
    Obj *o = get(resolve(nId));
    if (!o) return FALSE;
    char *k = u8(sKey);
    Info *in = info_find(o, k);
    if (!in) { o->info = realloc(o->info, (o->ninfo + 1) * sizeof(Info)); in = &o->info[o->ninfo++]; in->key = k; in->val = NULL; }
    else free(k);
    set_str(&in->val, val);
    touch();
    return TRUE;
}
const char *info_get(int nId, const uint16_t *sKey)
{
    Obj *o = get(resolve(nId));
    if (!o) return NULL;
    char *k = u8(sKey);
    Info *in = info_find(o, k);
    free(k);
    return in ? in->val : NULL;
}
int32_t OblanorSetInfo(int32_t nId, const uint16_t *sKey, const uint16_t *sInfo) { char *v = u8(sInfo); int r = info_set(nId, sKey, v); free(v); return r; }
int32_t OblanorGetInfo(int32_t nId, const uint16_t *sKey, void **pInfo) { const char *v = info_get(nId, sKey); if (pInfo) *pInfo = NULL; return v && put_str(pInfo, v); }
int32_t OblanorExistsInfo(int32_t nId, const uint16_t *sKey) { return info_get(nId, sKey) != NULL; }
int32_t OblanorRemoveInfo(int32_t nId, const uint16_t *sKey)
{
    Obj *o = get(resolve(nId));
    char *k = u8(sKey);
    Info *in = o ? info_find(o, k) : NULL;
    free(k);
    if (!in) return FALSE;
    free(in->key); free(in->val);
    *in = o->info[--o->ninfo];
    return TRUE;
}
int32_t OblanorGetAllInfo(int32_t nId, void **pInfos)
{
    Obj *o = get(resolve(nId));
    if (pInfos) *pInfos = NULL;
    if (!o) return FALSE;
    size_t n = 1;
    for (int i = 0; i < o->ninfo; i++) n += strlen(o->info[i].key) + strlen(o->info[i].val) + 2;
    char *s = calloc(n, 1);
    for (int i = 0; i < o->ninfo; i++) { strcat(s, o->info[i].key); strcat(s, "="); strcat(s, o->info[i].val); if (i + 1 < o->ninfo) strcat(s, "\n"); }
    put_str(pInfos, s); free(s);
    return TRUE;
}
static int info_nums(int nId, const uint16_t *sKey, double *d, int n)
{
    const char *v = info_get(nId, sKey);
    if (!v) return FALSE;
    char *e = (char *)v;
    for (int i = 0; i < n; i++) { d[i] = strtod(e, &e); if (i + 1 < n) { if (*e != ',') return FALSE; e++; } }
    return *e == 0;
}
static int info_set_nums(int nId, const uint16_t *sKey, const double *d, int n)
{
    char s[512] = "", t[40];
    for (int i = 0; i < n; i++) { snprintf(t, sizeof t, i ? ",%.17g" : "%.17g", d[i]); strcat(s, t); }
    return info_set(nId, sKey, s);
}
int32_t OblanorSetInfoInt(int32_t nId, const uint16_t *sKey, int32_t nInfo) { double d = nInfo; return info_set_nums(nId, sKey, &d, 1); }
int32_t OblanorSetInfoBool(int32_t nId, const uint16_t *sKey, int32_t bInfo) { double d = bInfo ? 1 : 0; return info_set_nums(nId, sKey, &d, 1); }
int32_t OblanorSetInfoDouble(int32_t nId, const uint16_t *sKey, double dInfo) { return info_set_nums(nId, sKey, &dInfo, 1); }
int32_t OblanorSetInfoPoint(int32_t nId, const uint16_t *sKey, double *ptP) { return info_set_nums(nId, sKey, ptP, 3); }
int32_t OblanorSetInfoVector(int32_t nId, const uint16_t *sKey, double *vtV) { return info_set_nums(nId, sKey, vtV, 3); }
int32_t OblanorSetInfoBBox(int32_t nId, const uint16_t *sKey, double *ptMin, double *ptMax)
{ double d[6]; memcpy(d, ptMin, 24); memcpy(d + 3, ptMax, 24); return info_set_nums(nId, sKey, d, 6); }
int32_t OblanorSetInfoFrame(int32_t nId, const uint16_t *sKey, double *ptOrig, double *vtVersX, double *vtVersY, double *vtVersZ)
{ double d[12]; fr_set(d, ptOrig, vtVersX, vtVersY, vtVersZ); return info_set_nums(nId, sKey, d, 12); }
int32_t OblanorGetInfoInt(int32_t nId, const uint16_t *sKey, int32_t *nInfo) { double d; if (!info_nums(nId, sKey, &d, 1)) return FALSE; *nInfo = (int32_t)d; return TRUE; }
int32_t OblanorGetInfoBool(int32_t nId, const uint16_t *sKey, int32_t *bInfo) { double d; if (!info_nums(nId, sKey, &d, 1)) return FALSE; *bInfo = d != 0; return TRUE; }
int32_t OblanorGetInfoDouble(int32_t nId, const uint16_t *sKey, double *dInfo) { return info_nums(nId, sKey, dInfo, 1); }
int32_t OblanorGetInfoPoint(int32_t nId, const uint16_t *sKey, double *ptP) { return info_nums(nId, sKey, ptP, 3); }
int32_t OblanorGetInfoVector(int32_t nId, const uint16_t *sKey, double *vtV) { return info_nums(nId, sKey, vtV, 3); }
int32_t OblanorGetInfoBBox(int32_t nId, const uint16_t *sKey, double *pt1, double *pt2)
{ double d[6]; if (!info_nums(nId, sKey, d, 6)) return FALSE; memcpy(pt1, d, 24); memcpy(pt2, d + 3, 24); return TRUE; }
int32_t OblanorGetInfoFrame(int32_t nId, const uint16_t *sKey, double *pOrig, double *vtX, double *vtY, double *vtZ)
{ double d[12]; if (!info_nums(nId, sKey, d, 12)) return FALSE; fr_get(d, pOrig, vtX, vtY, vtZ); return TRUE; }

/* ------------------------------------------------------------------ selection */
static void desel(int id)
{
    for (int i = 0; i < DB->nsel; i++)
        if (DB->sel[i] == id) { memmove(DB->sel + i, DB->sel + i + 1, (DB->nsel - i - 1) * sizeof(int)); DB->nsel--; break; }
    DB->o[id].sel = 0;
}
static void erase_rec(int id)
{
    Obj *o = &DB->o[id];
    for (int c = o->first; c >= 0;) { int n = DB->o[c].next; erase_rec(c); c = n; }
    if (o->sel) desel(id);
    if (DB->currPart == id) DB->currPart = -1;
    if (DB->currLayer == id) DB->currLayer = -1;
    unlink_obj(id);
    o->alive = 0;
}
int32_t OblanorSelectObj(int32_t nId)
{
    Obj *o = get(resolve(nId));
    if (!o || resolve(nId) == 0) return FALSE;
    if (!o->sel) { o->sel = 1; DB->sel = realloc(DB->sel, (DB->nsel + 1) * sizeof(int)); DB->sel[DB->nsel++] = resolve(nId); }
    return TRUE;
}
int32_t OblanorDeselectObj(int32_t nId) { Obj *o = get(resolve(nId)); if (!o) return FALSE; if (o->sel) desel(resolve(nId)); return TRUE; }
int32_t OblanorIsSelectedObj(int32_t nId) { Obj *o = get(resolve(nId)); return o && o->sel; }
int32_t OblanorDeselectAll(void) { ensure_db(); while (DB->nsel) desel(DB->sel[0]); return TRUE; }
static void sel_leaves(int id, int on, int onlyVisible)
{
    for (int c = DB->o[id].first; c >= 0; c = DB->o[c].next) {
        if (onlyVisible && DB->o[c].status == 0) continue;
        if (DB->o[c].type == GT_GROUP) sel_leaves(c, on, onlyVisible);
        else if (on) OblanorSelectObj(c);
        else if (DB->o[c].sel) desel(c);
    }
}
int32_t OblanorSelectAll(int32_t bOnlyIfVisible) { ensure_db(); sel_leaves(0, 1, bOnlyIfVisible); return TRUE; }
int32_t OblanorSelectGroupObjs(int32_t nGroupId) { if (!is_group(resolve(nGroupId))) return FALSE; sel_leaves(resolve(nGroupId), 1, 0); return TRUE; }
int32_t OblanorDeselectGroupObjs(int32_t nGroupId) { if (!is_group(resolve(nGroupId))) return FALSE; sel_leaves(resolve(nGroupId), 0, 0); return TRUE; }
int32_t OblanorSelectPartObjs(int32_t nPartId) { return OblanorIsPart(resolve(nPartId)) && OblanorSelectGroupObjs(nPartId); }
int32_t OblanorDeselectPartObjs(int32_t nPartId) { return OblanorIsPart(resolve(nPartId)) && OblanorDeselectGroupObjs(nPartId); }
int32_t OblanorSelectLayerObjs(int32_t nLayerId) { return OblanorIsLayer(resolve(nLayerId)) && OblanorSelectGroupObjs(nLayerId); }
int32_t OblanorDeselectLayerObjs(int32_t nLayerId) { return OblanorIsLayer(resolve(nLayerId)) && OblanorDeselectGroupObjs(nLayerId); }
int32_t OblanorGetSelectedObjCount(void) { ensure_db(); return DB->nsel; }
static int sel_at(int i) { DB->selIt = i; return i >= 0 && i < DB->nsel ? DB->sel[i] : -1; }
int32_t OblanorGetFirstSelectedObj(void) { ensure_db(); return sel_at(0); }
int32_t OblanorGetNextSelectedObj(void) { ensure_db(); return sel_at(DB->selIt + 1); }
int32_t OblanorGetLastSelectedObj(void) { ensure_db(); return sel_at(DB->nsel - 1); }
int32_t OblanorGetPrevSelectedObj(void) { ensure_db(); return sel_at(DB->selIt - 1); }
static struct { int id, sub; double pt[3]; } selInfo[2] = { { -1, -1, { 0 } }, { -1, -1, { 0 } } };
int32_t OblanorSetSelInfo(int32_t nId, int32_t nSub, double *ptSel)
{ selInfo[1] = selInfo[0]; selInfo[0].id = nId; selInfo[0].sub = nSub; memcpy(selInfo[0].pt, ptSel, 24); return TRUE; }
int32_t OblanorGetLastSelInfo(int32_t *nLastId, int32_t *nLastSub, double *ptLastSel)
{ *nLastId = selInfo[0].id; *nLastSub = selInfo[0].sub; memcpy(ptLastSel, selInfo[0].pt, 24); return selInfo[0].id >= 0; }
int32_t OblanorGetPrevSelInfo(int32_t *nPrevId, int32_t *nPrevSub, double *ptPrevSel)
{ *nPrevId = selInfo[1].id; *nPrevSub = selInfo[1].sub; memcpy(ptPrevSel, selInfo[1].pt, 24); return selInfo[1].id >= 0; }

/* ------------------------------------------------------------------ erase, copy, relocate */
int32_t OblanorErase(int32_t nId)
{
    nId = resolve(nId);
    if (nId == GID_SEL) { while (DB->nsel) erase_rec(DB->sel[0]); touch(); return TRUE; }
    if (!get(nId) || nId == 0) return FALSE;
    erase_rec(nId); touch();
    return TRUE;
}
int32_t OblanorEmptyGroup(int32_t nId)
{
    Obj *o = get(resolve(nId));
    if (!o || o->type != GT_GROUP) return FALSE;
    while (o->first >= 0) { erase_rec(o->first); o = &DB->o[resolve(nId)]; }
    touch();
    return TRUE;
}
int32_t OblanorEraseEmptyParts(void)
{
    ensure_db();
    for (int p = DB->o[0].first; p >= 0;) {
        int n = DB->o[p].next, empty = 1;
        for (int l = DB->o[p].first; l >= 0; l = DB->o[l].next) if (DB->o[l].type != GT_GROUP || DB->o[l].first >= 0) empty = 0;
        if (DB->o[p].type == GT_GROUP && empty) erase_rec(p);
        p = n;
    }
    return TRUE;
}
/* re-expresses an object's points (and frame) from the old parent's frame in the new one's */
static void keep_glob(Obj *o, int oldParent, int newParent)
{
    double g1[12], g2[12];
    glob_frame(oldParent, g1); glob_frame(newParent, g2);
    for (int i = 0; i < o->npts; i++) { pnt_to_glob(o->pts + 3 * i, g1); pnt_to_loc(o->pts + 3 * i, g2); }
    if (o->type == GT_GROUP || o->type == GT_GEO_FRAME) { fr_to_glob(o->fr, g1); fr_to_loc(o->fr, g2); }
}
static int copy_rec(int id, int ref, int pos, int glob)
{
    Obj src = DB->o[id];
    int parent = (pos == POS_BEFORE || pos == POS_AFTER) ? DB->o[ref].parent : ref;
    if (!is_group(parent)) return -1;
    int nid = new_obj(parent, src.type);
    Obj *o = &DB->o[nid];
    unlink_obj(nid); link_obj(nid, ref, pos);
    o->level = src.level; o->mode = src.mode; o->status = src.status; o->mark = src.mark;
    o->hasCol = src.hasCol; memcpy(o->col, src.col, 16); memcpy(o->fr, src.fr, sizeof o->fr);
    o->name = src.name ? strdup(src.name) : NULL; o->text = src.text ? strdup(src.text) : NULL;
    o->npts = src.npts; o->pts = malloc(3 * sizeof(double) * (src.npts + 1)); memcpy(o->pts, src.pts, 3 * sizeof(double) * src.npts);
    o->nnum = src.nnum; o->num = malloc(sizeof(double) * (src.nnum + 1)); memcpy(o->num, src.num, sizeof(double) * src.nnum);
    o->ninfo = src.ninfo; o->info = malloc(sizeof(Info) * (src.ninfo + 1));
    for (int i = 0; i < src.ninfo; i++) { o->info[i].key = strdup(src.info[i].key); o->info[i].val = strdup(src.info[i].val); }
    if (glob && src.parent != parent) keep_glob(o, src.parent, parent);
    for (int c = src.first; c >= 0; c = DB->o[c].next) copy_rec(c, nid, POS_LAST_SON, 0);
    return nid;
}
int32_t OblanorCopy(int32_t nId, int32_t nRefId, int32_t nSonBeforeAfter)
{ nId = resolve(nId); nRefId = resolve(nRefId); if (!get(nId) || !get(nRefId) || nId == 0) return -1; return copy_rec(nId, nRefId, nSonBeforeAfter, 0); }
int32_t OblanorCopyGlob(int32_t nId, int32_t nRefId, int32_t nSonBeforeAfter)
{ nId = resolve(nId); nRefId = resolve(nRefId); if (!get(nId) || !get(nRefId) || nId == 0) return -1; return copy_rec(nId, nRefId, nSonBeforeAfter, 1); }
static int relocate(int nId, int nRefId, int pos, int glob)
{
    nId = resolve(nId); nRefId = resolve(nRefId);
    if (!get(nId) || !get(nRefId) || nId == 0 || nId == nRefId) return FALSE;
    int parent = (pos == POS_BEFORE || pos == POS_AFTER) ? DB->o[nRefId].parent : nRefId;
    for (int p = parent; p >= 0; p = DB->o[p].parent) if (p == nId) return FALSE;
    if (!is_group(parent)) return FALSE;
    int old = DB->o[nId].parent;
    if (glob && old != parent) keep_glob(&DB->o[nId], old, parent);
    unlink_obj(nId); link_obj(nId, nRefId, pos); touch();
    return TRUE;
}
int32_t OblanorRelocate(int32_t nId, int32_t nRefId, int32_t nSonBeforeAfter) { return relocate(nId, nRefId, nSonBeforeAfter, 0); }
int32_t OblanorRelocateGlob(int32_t nId, int32_t nRefId, int32_t nSonBeforeAfter) { return relocate(nId, nRefId, nSonBeforeAfter, 1); }
int32_t OblanorChangeId(int32_t nId, int32_t nNewId)
{
    nId = resolve(nId);
    if (!get(nId) || nId == 0 || nNewId <= 0 || get(nNewId)) return FALSE;
    while (nNewId >= DB->cap) { DB->cap *= 2; DB->o = realloc(DB->o, DB->cap * sizeof(Obj)); }
    if (nNewId >= DB->nobj) { memset(DB->o + DB->nobj, 0, (nNewId + 1 - DB->nobj) * sizeof(Obj)); DB->nobj = nNewId + 1; }
    Obj *o = &DB->o[nId];
    obj_free(&DB->o[nNewId]);
    DB->o[nNewId] = *o;
    if (o->prev >= 0) DB->o[o->prev].next = nNewId; else DB->o[o->parent].first = nNewId;
    if (o->next >= 0) DB->o[o->next].prev = nNewId; else DB->o[o->parent].last = nNewId;
    for (int c = o->first; c >= 0; c = DB->o[c].next) DB->o[c].parent = nNewId;
    for (int i = 0; i < DB->nsel; i++) if (DB->sel[i] == nId) DB->sel[i] = nNewId;
    if (DB->currPart == nId) DB->currPart = nNewId;
    if (DB->currLayer == nId) DB->currLayer = nNewId;
    memset(o, 0, sizeof *o);   /* its memory moved with it */
    return TRUE;
}

/* ------------------------------------------------------------------ contexts and settings */
int32_t OblanorInitContext(void)
{
    for (int i = 1; i < 16; i++) if (!ctx[i].used) { db_reset(&ctx[i]); cur = i; return i; }
    return 0;
}
int32_t OblanorDeleteContext(int32_t nCtx)
{
    if (nCtx <= 0 || nCtx >= 16 || !ctx[nCtx].used) return FALSE;
    db_reset(&ctx[nCtx]); ctx[nCtx].used = 0;
    if (cur == nCtx) cur = 0;
    return TRUE;
}
int32_t OblanorSetCurrentContext(int32_t nCtx) { if (nCtx < 0 || nCtx >= 16 || (nCtx && !ctx[nCtx].used)) return FALSE; cur = nCtx; return TRUE; }
int32_t OblanorGetCurrentContext(void) { return cur; }
int32_t OblanorResetCurrentContext(void) { cur = 0; return TRUE; }

int32_t OblanorGetModified(void) { ensure_db(); return DB->modified; }
int32_t OblanorSetModified(void) { ensure_db(); DB->modified = 1; return TRUE; }
int32_t OblanorResetModified(void) { ensure_db(); DB->modified = 0; return TRUE; }
int32_t OblanorEnableModified(void) { ensure_db(); DB->modEnabled = 1; return TRUE; }
int32_t OblanorDisableModified(void) { ensure_db(); DB->modEnabled = 0; return TRUE; }
int32_t OblanorGetEnableModified(void) { ensure_db(); return DB->modEnabled; }
int32_t OblanorGetCurrFilePath(void **pString) { ensure_db(); return put_str(pString, DB->path); }
int32_t OblanorSetCurrFilePath(const uint16_t *sFilePath) { ensure_db(); free(DB->path); DB->path = u8(sFilePath); return TRUE; }

static int showMode = 0, view = 1, uiMM = 1, userLevel = 0, showCrvDir = 0, showTriaAdv = 0, showZmap = 0;
static double genView[2] = { 0, 0 };
static char *tempDir, *iniFile, *fontDir, *defFont;
int32_t OblanorSetShowMode(int32_t nShowMode, int32_t bRedraw) { if (nShowMode < 0 || nShowMode > 2) return FALSE; showMode = nShowMode; return TRUE; }
int32_t OblanorGetShowMode(void) { return showMode; }
int32_t OblanorGetView(int32_t *nDir) { *nDir = view; return TRUE; }
int32_t OblanorGetGenericView(double *dAngVertDeg, double *dAngHorizDeg) { *dAngVertDeg = genView[0]; *dAngHorizDeg = genView[1]; return TRUE; }
int32_t OblanorSetShowCurveDirection(int32_t bShow, int32_t bRedraw) { showCrvDir = bShow; return TRUE; }
int32_t OblanorGetShowCurveDirection(void) { return showCrvDir; }
int32_t OblanorSetShowTriaAdv(int32_t bAdvanced, int32_t bRedraw) { showTriaAdv = bAdvanced; return TRUE; }
int32_t OblanorGetShowTriaAdv(void) { return showTriaAdv; }
int32_t OblanorSetShowZmap(int32_t nShowMode, int32_t bRedraw) { showZmap = nShowMode; return TRUE; }
int32_t OblanorGetShowZmap(void) { return showZmap; }
int32_t OblanorSetUiUnits(int32_t bMM) { uiMM = bMM != 0; return TRUE; }
int32_t OblanorUiUnitsAreMM(void) { return uiMM; }
double OblanorToUiUnits(double dVal) { return uiMM ? dVal : dVal / 25.4; }
double OblanorFromUiUnits(double dVal) { return uiMM ? dVal : dVal * 25.4; }
int32_t OblanorSetUserLevel(int32_t nUserLev) { userLevel = nUserLev; return TRUE; }
int32_t OblanorGetUserLevel(void) { return userLevel; }
int32_t OblanorSetTempDir(const uint16_t *sTempDir) { free(tempDir); tempDir = u8(sTempDir); return TRUE; }
int32_t OblanorGetTempDir(void **pString) { return put_str(pString, tempDir); }
int32_t OblanorSetIniFile(const uint16_t *sIniFile) { free(iniFile); iniFile = u8(sIniFile); return TRUE; }
int32_t OblanorGetIniFile(void **pString) { return put_str(pString, iniFile); }
int32_t OblanorSetFont(const uint16_t *sNfeFontDir, const uint16_t *sDefaultFont) { free(fontDir); free(defFont); fontDir = u8(sNfeFontDir); defFont = u8(sDefaultFont); return TRUE; }
int32_t OblanorGetNfeFontDir(void **pString) { return put_str(pString, fontDir); }
int32_t OblanorGetDefaultFont(void **pString) { return put_str(pString, defFont); }

/* ------------------------------------------------------------------ view and picking */
/* A plain orthographic view, per process, so that the Scene's mouse jobs compute from the pixel
 * that was clicked: the window size, a centre, a scale (mm per pixel) and the view axes (right,
 * up, towards the viewer). Nothing is drawn. */
static int winW, winH, lastSnapId = -1, filt[5] = { 1, 1, 1, 1, 1 }, *unsel, nunsel, *hits, nhits, hitIt;
static double vwC[3], vwScale = 0.1, vwAx[9] = { 1, 0, 0, 0, 1, 0, 0, 0, 1 }, gridStep = 1;
enum { SP_SKETCH = 1, SP_GRID = 2, SP_END = 3, SP_MID = 4, SP_CENTER = 5, SP_CENTROID = 6, SP_NEAR = 7 };

static void set_axes(const double *r, const double *u)
{
    memcpy(vwAx, r, 24); memcpy(vwAx + 3, u, 24); cross(r, u, vwAx + 6);
    double *z = vwAx + 6;
    genView[0] = acos(fmax(-1, fmin(1, z[2]))) * 180 / M_PI;
    genView[1] = fabs(z[0]) < 1e-9 && fabs(z[1]) < 1e-9 ? 0 : fmod(atan2(z[1], z[0]) * 180 / M_PI + 360, 360);
}
/* the view from its angles: towards the viewer from them, up as near to Z as it goes */
static void view_from_angles(double vert, double horiz)
{
    double a = vert * M_PI / 180, b = horiz * M_PI / 180, z[3] = { sin(a) * cos(b), sin(a) * sin(b), cos(a) };
    double u[3] = { 0, fabs(z[2]) > 0.999 ? 1 : 0, fabs(z[2]) > 0.999 ? 0 : 1 }, r[3], d = dot(u, z);
    for (int i = 0; i < 3; i++) u[i] -= d * z[i];
    normalize(u, 1e-12); cross(u, z, r);
    set_axes(r, u);
    genView[0] = vert; genView[1] = horiz;
}
int32_t OblanorSetView(int32_t nView, int32_t bRedraw)
{
    /* right and up of TOP, FRONT, RIGHT, BACK, LEFT, BOTTOM; the horizontal angle of ISO SW, SE, NE, NW */
    static const double T[6][6] = { { 1, 0, 0, 0, 1, 0 }, { 1, 0, 0, 0, 0, 1 }, { 0, 1, 0, 0, 0, 1 },
                                    { -1, 0, 0, 0, 0, 1 }, { 0, -1, 0, 0, 0, 1 }, { 1, 0, 0, 0, -1, 0 } };
    static const double ISO[4] = { 225, 315, 45, 135 };
    if (nView >= 1 && nView <= 6) set_axes(T[nView - 1], T[nView - 1] + 3);
    else if (nView >= 7 && nView <= 10) view_from_angles(acos(1 / sqrt(3)) * 180 / M_PI, ISO[nView - 7]);
    else if (nView == 11) set_axes(gridFr + 3, gridFr + 6);
    else return FALSE;
    view = nView;
    return TRUE;
}
int32_t OblanorSetGenericView(double dAngVertDeg, double dAngHorizDeg, int32_t bRedraw) { view_from_angles(dAngVertDeg, dAngHorizDeg); view = 0; return TRUE; }
int32_t OblanorRotateView(int32_t nX, int32_t nY, int32_t nX2, int32_t nY2, int32_t bRedraw)
{ return OblanorSetGenericView(fmax(0, fmin(180, genView[0] - 0.5 * (nY2 - nY))), genView[1] - 0.5 * (nX2 - nX), bRedraw); }
int32_t OblanorResize(int32_t nW, int32_t nH) { winW = nW; winH = nH; return nW > 0 && nH > 0; }

/* the point of the view plane under a pixel, and a point's pixel (and depth) */
static void pix_to_plane(double x, double y, double *p)
{
    double dx = (x - winW / 2.0) * vwScale, dy = (winH / 2.0 - y) * vwScale;
    for (int i = 0; i < 3; i++) p[i] = vwC[i] + dx * vwAx[i] + dy * vwAx[3 + i];
}
static void project(const double *p, double *w)
{
    double v[3] = { p[0] - vwC[0], p[1] - vwC[1], p[2] - vwC[2] };
    w[0] = winW / 2.0 + dot(v, vwAx) / vwScale; w[1] = winH / 2.0 - dot(v, vwAx + 3) / vwScale; w[2] = dot(v, vwAx + 6);
}
/* the point under a pixel on the grid plane, or on the view plane where the view looks along the grid */
static int unproject(int x, int y, double *p)
{
    if (winW <= 0 || winH <= 0) return FALSE;
    pix_to_plane(x, y, p);
    double d = dot(vwAx + 6, gridFr + 9), o[3] = { gridFr[0] - p[0], gridFr[1] - p[1], gridFr[2] - p[2] };
    if (fabs(d) > 1e-9) { double t = dot(o, gridFr + 9) / d; for (int i = 0; i < 3; i++) p[i] += t * vwAx[6 + i]; }
    return TRUE;
}
int32_t OblanorUnProjectPoint(int32_t nX, int32_t nY, double *ptP) { return unproject(nX, nY, ptP); }
int32_t OblanorProjectPoint(double *ptP, double *ptWin) { project(ptP, ptWin); return winW > 0 && winH > 0; }

/* zoom by f about a pixel, whose point stays under it */
static int zoom_at(double x, double y, double f)
{
    double p[3];
    if (winW <= 0 || winH <= 0 || f <= 0) return FALSE;
    pix_to_plane(x, y, p);
    vwScale *= f;
    for (int i = 0; i < 3; i++) vwC[i] = p[i] - (x - winW / 2.0) * vwScale * vwAx[i] - (winH / 2.0 - y) * vwScale * vwAx[3 + i];
    return TRUE;
}
/* centre the view on a global box and fit it in the window with a margin */
static int fit(const double *mn, const double *mx)
{
    double e[2] = { 0, 0 };
    if (winW <= 0 || winH <= 0 || mn[0] > mx[0]) return FALSE;
    for (int c = 0; c < 8; c++) {
        double v[3] = { (c & 1 ? mx[0] : mn[0]) - mx[0], (c & 2 ? mx[1] : mn[1]) - mx[1], (c & 4 ? mx[2] : mn[2]) - mx[2] };
        for (int k = 0; k < 2; k++) e[k] = fmax(e[k], fabs(dot(v, vwAx + 3 * k)));
    }
    for (int i = 0; i < 3; i++) vwC[i] = (mn[i] + mx[i]) / 2;
    if (fmax(e[0] / winW, e[1] / winH) > 1e-9) vwScale = 1.1 * fmax(e[0] / winW, e[1] / winH);
    return TRUE;
}
int32_t OblanorZoom(int32_t nZoom, int32_t bRedraw)
{
    static const double DEF_MIN[3] = { -50, -50, 0 }, DEF_MAX[3] = { 50, 50, 0 };
    double mn[3], mx[3];
    if (nZoom == 2 || nZoom == 3) return zoom_at(winW / 2.0, winH / 2.0, nZoom == 2 ? 0.8 : 1 / 0.8);
    if (nZoom != 1) return FALSE;
    bbox(0, IDENT, mn, mx);
    return mn[0] > mx[0] ? fit(DEF_MIN, DEF_MAX) : fit(mn, mx);
}
int32_t OblanorZoomObject(int32_t nId, int32_t bRedraw) { double mn[3], mx[3]; return bbox(nId, IDENT, mn, mx) && fit(mn, mx); }
int32_t OblanorZoomOnPoint(int32_t nX, int32_t nY, double dCoeff, int32_t bRedraw) { return zoom_at(nX, nY, dCoeff); }
int32_t OblanorZoomWin(int32_t nX, int32_t nY, int32_t nX2, int32_t nY2, int32_t bRedraw)
{
    double f = fmax(abs(nX2 - nX) / (double)winW, abs(nY2 - nY) / (double)winH);
    if (winW <= 0 || winH <= 0 || f <= 0) return FALSE;
    pix_to_plane((nX + nX2) / 2.0, (nY + nY2) / 2.0, vwC);
    vwScale *= f;
    return TRUE;
}
int32_t OblanorPanView(int32_t nX, int32_t nY, int32_t nX2, int32_t nY2, int32_t bRedraw)
{
    for (int i = 0; i < 3; i++) vwC[i] += ((nX - nX2) * vwAx[i] + (nY2 - nY) * vwAx[3 + i]) * vwScale;
    return TRUE;
}
int32_t OblanorSetGridGeo(double dSnapStep, int32_t nMinLineSstep, int32_t nMajLineSstep, int32_t nExtSstep) { if (dSnapStep <= 0) return FALSE; gridStep = dSnapStep; return TRUE; }
int32_t OblanorSetGridGeoAdv(double dSnapStep, int32_t nMinLineSstep, int32_t nMajLineSstep, double dXmin, double dXmax, double dYmin, double dYmax)
{ return OblanorSetGridGeo(dSnapStep, nMinLineSstep, nMajLineSstep, 0); }

/* the filter of zero-dimensional objects, curves, surfaces, volumes and extras (both calls set it) */
int32_t OblanorSetObjFilterForSelWin(int32_t bZeroDim, int32_t bCurve, int32_t bSurf, int32_t bVolume, int32_t bExtra)
{ int f[5] = { bZeroDim, bCurve, bSurf, bVolume, bExtra }; memcpy(filt, f, sizeof f); return TRUE; }
int32_t OblanorSetObjFilterForSelect(int32_t bZeroDim, int32_t bCurve, int32_t bSurf, int32_t bVolume, int32_t bExtra)
{ return OblanorSetObjFilterForSelWin(bZeroDim, bCurve, bSurf, bVolume, bExtra); }
int32_t OblanorUnselectableRemove(int32_t nId)
{
    for (int i = 0; i < nunsel; i++) if (unsel[i] == nId) { unsel[i] = unsel[--nunsel]; return TRUE; }
    return FALSE;
}
int32_t OblanorUnselectableAdd(int32_t nId)
{
    if (!get(nId)) return FALSE;
    OblanorUnselectableRemove(nId);
    unsel = realloc(unsel, (nunsel + 1) * sizeof(int)); unsel[nunsel++] = nId;
    return TRUE;
}
int32_t OblanorUnselectableClearAll(void) { nunsel = 0; return TRUE; }

/* the i-th stored point of an object, global, and its pixel */
static void obj_pt(Obj *o, const double *g, int i, double *p, double *w) { memcpy(p, o->pts + 3 * i, 24); pnt_to_glob(p, g); project(p, w); }
/* Liang-Barsky: does the pixel segment a-b (a point where a = b) touch the box (xmin, ymin, xmax, ymax)? */
static int seg_in_box(const double *a, const double *b, const double *bx)
{
    double t0 = 0, t1 = 1;
    for (int k = 0; k < 4; k++) {
        int ax = k & 1;
        double p = k < 2 ? a[ax] - b[ax] : b[ax] - a[ax], q = k < 2 ? a[ax] - bx[ax] : bx[2 + ax] - a[ax];
        if (fabs(p) < 1e-12) { if (q < 0) return FALSE; continue; }
        if (p < 0) t0 = fmax(t0, q / p); else t1 = fmin(t1, q / p);
        if (t0 > t1) return FALSE;
    }
    return TRUE;
}
/* the pixel distance of an object's points and segments from (x, y), and the global point nearest to it */
static double pix_dist(int id, double x, double y, double *near)
{
    Obj *o = &DB->o[id];
    double g[12], best = 1e300, a[3], b[3], wa[3], wb[3];
    glob_frame(o->parent, g);
    for (int i = 0; i < o->npts; i++) {
        obj_pt(o, g, i, b, wb);
        if (i == 0) { memcpy(a, b, 24); memcpy(wa, wb, 24); }
        double d[2] = { wb[0] - wa[0], wb[1] - wa[1] }, l = d[0] * d[0] + d[1] * d[1];
        double t = l > 1e-12 ? fmax(0, fmin(1, ((x - wa[0]) * d[0] + (y - wa[1]) * d[1]) / l)) : 0;
        double dist = hypot(wa[0] + t * d[0] - x, wa[1] + t * d[1] - y);
        if (dist < best) { best = dist; for (int k = 0; near && k < 3; k++) near[k] = a[k] + t * (b[k] - a[k]); }
        memcpy(a, b, 24); memcpy(wa, wb, 24);
    }
    return best;
}
/* the visible, selectable, non-group objects under id that pass the filter and touch the box */
static void hit_walk(int id, const double *bx)
{
    for (int c = DB->o[id].first; c >= 0; c = DB->o[c].next) {
        Obj *o = &DB->o[c];
        int fam = o->type >= 0x800 ? 4 : o->type >= 0x400 ? 3 : o->type >= 0x200 ? 2 : o->type >= 0x100 ? 1 : o->type >= 0x80 ? 0 : -1, in = 0, u = 0;
        for (int i = 0; i < nunsel; i++) u |= unsel[i] == c;
        if (o->status == 0 || u) continue;
        if (o->type == GT_GROUP) { hit_walk(c, bx); continue; }
        if (fam < 0 || !filt[fam]) continue;
        double g[12], p[3], wa[3], wb[3];
        glob_frame(o->parent, g);
        for (int i = 0; i < o->npts && !in; i++) { obj_pt(o, g, i, p, wb); in = seg_in_box(i ? wa : wb, wb, bx); memcpy(wa, wb, 24); }
        if (in) { hits = realloc(hits, (nhits + 1) * sizeof(int)); hits[nhits++] = c; }
    }
}
static int select_box(int x, int y, int w, int h)
{
    double bx[4] = { x - w / 2.0, y - h / 2.0, x + w / 2.0, y + h / 2.0 };
    ensure_db();
    nhits = hitIt = 0;
    if (winW > 0 && winH > 0) hit_walk(0, bx);
    return nhits;
}
int32_t OblanorSelect(int32_t nX, int32_t nY, int32_t nSelW, int32_t nSelH, int32_t *nSel) { *nSel = select_box(nX, nY, nSelW, nSelH); return TRUE; }
int32_t OblanorGetFirstObjInSelWin(void) { hitIt = 0; return nhits ? hits[0] : -1; }
int32_t OblanorGetNextObjInSelWin(void) { return hitIt + 1 < nhits ? hits[++hitIt] : -1; }
int32_t OblanorGetPointFromSelect(int32_t nSelId, int32_t nX, int32_t nY, double *ptP, int32_t *nAux)
{
    Obj *o = get(nSelId);
    double g[12], p[3], w[3], best = 1e300;
    if (!o || o->npts == 0 || o->type == GT_GROUP) return FALSE;
    glob_frame(o->parent, g);
    for (int i = 0; i < o->npts; i++) {
        obj_pt(o, g, i, p, w);
        double d = hypot(w[0] - nX, w[1] - nY);
        if (d < best) { best = d; memcpy(ptP, p, 24); }
    }
    return TRUE;
}
/* sketch: the point under the pixel; grid: that point rounded to the grid step; end, mid, centre,
 * centroid and near: from the stored points of the nearest object inside the box */
int32_t OblanorGetGraphicSnapPoint(int32_t nSnap, int32_t nX, int32_t nY, int32_t nSelW, int32_t nSelH, double *ptP)
{
    lastSnapId = -1;
    if (nSnap == SP_SKETCH || nSnap == SP_GRID) {
        if (!unproject(nX, nY, ptP)) return FALSE;
        if (nSnap == SP_GRID) { pnt_to_loc(ptP, gridFr); for (int k = 0; k < 2; k++) ptP[k] = round(ptP[k] / gridStep) * gridStep; pnt_to_glob(ptP, gridFr); }
        return TRUE;
    }
    if (nSnap < SP_END || nSnap > SP_NEAR || select_box(nX, nY, nSelW, nSelH) == 0) return FALSE;
    double best = 1e300, near[3], g[12], p[3], q[3], w[3], wq[3];
    for (int i = 0; i < nhits; i++) { double d = pix_dist(hits[i], nX, nY, NULL); if (d < best) { best = d; lastSnapId = hits[i]; } }
    Obj *o = &DB->o[lastSnapId];
    glob_frame(o->parent, g);
    obj_pt(o, g, 0, p, w); obj_pt(o, g, o->npts - 1, q, wq);
    if (nSnap == SP_END) memcpy(ptP, hypot(w[0] - nX, w[1] - nY) <= hypot(wq[0] - nX, wq[1] - nY) ? p : q, 24);
    else if (nSnap == SP_MID) for (int k = 0; k < 3; k++) ptP[k] = (p[k] + q[k]) / 2;
    else if (nSnap == SP_NEAR) { pix_dist(lastSnapId, nX, nY, near); memcpy(ptP, near, 24); }
    else if (nSnap == SP_CENTER && o->type == GT_CRV_ARC) memcpy(ptP, p, 24);   /* the centre-based arcs store it first */
    else {
        memset(ptP, 0, 24);
        for (int i = 0; i < o->npts; i++) { obj_pt(o, g, i, p, w); for (int k = 0; k < 3; k++) ptP[k] += p[k] / o->npts; }
    }
    return TRUE;
}
int32_t OblanorGetLastSnapId(void) { return lastSnapId; }
/* the point above or below ptGrid, along the grid's Z, nearest to the pixel (rounded to the grid step) */
int32_t OblanorGetGridSnapPointZ(int32_t bSketch, int32_t nX, int32_t nY, double *ptGrid, double *ptP)
{
    double w[3], n2[2] = { dot(gridFr + 9, vwAx), dot(gridFr + 9, vwAx + 3) }, l = n2[0] * n2[0] + n2[1] * n2[1];
    if (winW <= 0 || winH <= 0 || l < 1e-6) return FALSE;
    project(ptGrid, w);
    double t = ((nX - w[0]) * n2[0] + (w[1] - nY) * n2[1]) * vwScale / l;
    if (!bSketch) t = round(t / gridStep) * gridStep;
    for (int k = 0; k < 3; k++) ptP[k] = ptGrid[k] + t * gridFr[9 + k];
    return TRUE;
}

/* the scene settings are kept, nothing is drawn */
static int defMat[4];
int32_t OblanorSetDefaultMaterial(int32_t *DefColor) { memcpy(defMat, DefColor, sizeof defMat); return TRUE; }
/* the alpha of the object's colour: its own, else the one it shows (its group's or the default material) */
int32_t OblanorSetAlpha(int32_t nId, int32_t nAlpha)
{
    FOR_SEL(OblanorSetAlpha(nId, nAlpha))
    int col[4];
    if (!get(resolve(nId))) return FALSE;
    if (!OblanorGetCalcColor(nId, col)) memcpy(col, defMat, sizeof col);
    col[3] = nAlpha;
    return OblanorSetColor(nId, col, TRUE);
}
int32_t OblanorInitScene(void *hWnd, int32_t nDriver, int32_t b2Buff, int32_t nColorBits, int32_t nDepthBits) { return hWnd != NULL; }

/* ------------------------------------------------------------------ start, stop, messages */
static char *logFile;
static void log_line(const char *s)
{
    FILE *f = logFile && *logFile ? fopen(logFile, "a") : NULL;
    if (f) { fprintf(f, "%s\n", s); fclose(f); }
}
int32_t OblanorInit(int32_t nDebug, const uint16_t *sLogFile, const uint16_t *sLogMsg)
{
    free(logFile); logFile = u8(sLogFile);
    char *m = u8(sLogMsg); log_line(m); free(m);
    ensure_db();
    return TRUE;
}
int32_t OblanorExit(void) { for (int i = 0; i < 16; i++) if (ctx[i].used) { db_reset(&ctx[i]); ctx[i].used = 0; } cur = 0; return TRUE; }
int32_t OblanorOutLog(const uint16_t *sMsg) { char *m = u8(sMsg); log_line(m); free(m); return TRUE; }

/* message file: one "id=text" a line; # starts a comment */
static struct { int id; uint16_t *txt; } *msgs;
static int nmsgs;
static uint16_t noMsg[1];
static char *trim(char *s)
{
    while (*s == ' ' || *s == '\t') s++;
    char *e = s + strlen(s);
    while (e > s && (e[-1] == '\n' || e[-1] == '\r' || e[-1] == ' ' || e[-1] == '\t')) *--e = 0;
    return s;
}
int32_t OblanorLoadMessages(const uint16_t *sMsgFilePath)
{
    char *path = u8(sMsgFilePath), line[4096];
    FILE *f = fopen(path, "r");
    free(path);
    if (!f) return FALSE;
    while (fgets(line, sizeof line, f)) {
        char *s = trim(line), *eq = strchr(s, '=');
        if (*s == '#' || !eq) continue;
        *eq = 0;
        msgs = realloc(msgs, (nmsgs + 1) * sizeof *msgs);
        msgs[nmsgs].id = atoi(s); msgs[nmsgs++].txt = u16(eq + 1);
    }
    fclose(f);
    return TRUE;
}
void *OblanorGetMsg(int32_t nId)
{
    for (int i = nmsgs - 1; i >= 0; i--) if (msgs[i].id == nId) return msgs[i].txt;
    return noMsg;
}

/* ------------------------------------------------------------------ licence: always refused */
int32_t OblanorSetKey(const uint16_t *sKey) { return FALSE; }
int32_t OblanorSetNestKey(const uint16_t *sNestKey) { return FALSE; }
int32_t OblanorSetLockType(int32_t nType) { return FALSE; }
int32_t OblanorSetLockId(const uint16_t *sLockId) { return FALSE; }
int32_t OblanorSetNetHwKey(int32_t bNetHwKey) { return FALSE; }
int32_t OblanorGetNetHwKey(void) { return FALSE; }
int32_t OblanorGetKeyLevel(int32_t nProd, int32_t nVer, int32_t nLev, int32_t *nKLev) { *nKLev = 0; return FALSE; }
int32_t OblanorGetKeyOptions(int32_t nProd, int32_t nVer, int32_t nLev, uint32_t *nOpt2) { *nOpt2 = 0; return FALSE; }
int32_t OblanorGetKeyLeftDays(int32_t *nLeftDays) { *nLeftDays = 0; return FALSE; }
int32_t OblanorGetKeyAssLeftDays(int32_t *nAssLeftDays) { *nAssLeftDays = 0; return FALSE; }
int32_t OblanorGetKeyOptLeftDays(int32_t *nOptLeftDays) { *nOptLeftDays = 0; return FALSE; }
int32_t OblanorAdvancedImportIsEnabled(void) { return FALSE; }

/* ------------------------------------------------------------------ files */
int32_t OblanorGetFileType(const uint16_t *sFilePath)
{
    static const struct { const char *ext; int ft; } T[] = {
        { "nge", 1 }, { "nfe", 2 }, { "dxf", 11 }, { "stl", 12 }, { "cnc", 13 }, { "csf", 14 }, { "btl", 15 },
        { "jpg", 16 }, { "jpeg", 16 }, { "png", 16 }, { "bmp", 16 }, { "pnt", 17 }, { "svg", 18 }, { "btlx", 19 },
        { "3mf", 20 }, { "obj", 21 }, { "3dm", 22 }, { "off", 23 }, { "ply", 24 }, { "igs", 31 }, { "iges", 31 },
        { "stp", 32 }, { "step", 32 }, { "sat", 33 }, { "x_t", 34 }, { "jt", 35 }, { "wrl", 36 }, { "c3d", 37 },
        { "html", 51 }, { "htm", 51 }, { "tsc", 101 }, { "lua", 102 } };
    char *p = u8(sFilePath), *dot = strrchr(p, '.');
    int ft = 0;
    if (dot && !strpbrk(dot, "/\\"))
        for (size_t i = 0; i < sizeof T / sizeof T[0]; i++) if (!strcasecmp(dot + 1, T[i].ext)) ft = T[i].ft;
    free(p);
    return ft;
}

/* The project file is plain text: a header line, then one line an object, parents first:
 * id parent type level mode status mark hasCol R G B A npts nnum ninfo, the 12 frame numbers, the
 * points, the numbers, then "name", "text" and the info lines, each as  tag=value  on its own line
 * (a backslash, line feed or carriage return in the value written as \\, \n or \r). */
static void put_tag(FILE *f, const char *tag, const char *v)
{
    fprintf(f, "%s=", tag);
    for (; v && *v; v++)
        if (*v == '\\' || *v == '\n' || *v == '\r') fprintf(f, "\\%c", *v == '\n' ? 'n' : *v == '\r' ? 'r' : '\\');
        else fputc(*v, f);
    fputc('\n', f);
}
static char *unescape(char *s)
{
    char *o = s;
    for (char *i = s; *i; i++) {
        if (*i == '\\' && i[1]) { i++; *o++ = *i == 'n' ? '\n' : *i == 'r' ? '\r' : *i; }
        else *o++ = *i;
    }
    *o = 0;
    return s;
}
static void write_obj(FILE *f, int id)
{
    Obj *o = &DB->o[id];
    fprintf(f, "obj %d %d %d %d %d %d %d %d %d %d %d %d %d %d %d\n", id, o->parent, o->type, o->level, o->mode, o->status, o->mark,
            o->hasCol, o->col[0], o->col[1], o->col[2], o->col[3], o->npts, o->nnum, o->ninfo);
    for (int i = 0; i < 12; i++) fprintf(f, "%.17g%c", o->fr[i], i == 11 ? '\n' : ' ');
    for (int i = 0; i < 3 * o->npts; i++) fprintf(f, "%.17g\n", o->pts[i]);
    for (int i = 0; i < o->nnum; i++) fprintf(f, "%.17g\n", o->num[i]);
    put_tag(f, "name", o->name); put_tag(f, "text", o->text);
    for (int i = 0; i < o->ninfo; i++) put_tag(f, o->info[i].key, o->info[i].val);
    for (int c = o->first; c >= 0; c = DB->o[c].next) write_obj(f, c);
}
static int write_file(const uint16_t *sFilePath, int n, const int *ids)
{
    char *p = u8(sFilePath);
    FILE *f = fopen(p, "w");
    free(p);
    if (!f) return FALSE;
    fprintf(f, "BelriZo-stand-in project 1\n");
    for (int i = 0; i < n; i++) write_obj(f, ids[i]);
    return fclose(f) == 0;
}
static char *read_tag(FILE *f, const char *tag, char *buf, size_t n)
{
    if (!fgets(buf, n, f)) return NULL;
    buf[strcspn(buf, "\r\n")] = 0;
    size_t l = strlen(tag);
    return strncmp(buf, tag, l) == 0 && buf[l] == '=' ? buf + l + 1 : NULL;
}
/* reads objects into the current table: ids are kept where free, parents are mapped; inserted,
 * the file's root leaves the open root as it is */
static int read_file(const uint16_t *sFilePath, int insert)
{
    char *p = u8(sFilePath), line[8192];
    FILE *f = fopen(p, "r");
    free(p);
    if (!f) return FALSE;
    if (!fgets(line, sizeof line, f) || strncmp(line, "BelriZo-stand-in project", 24)) { fclose(f); return FALSE; }
    int cap = 64, *map = calloc(cap, sizeof(int)), ok = TRUE;
    int a[15];
    while (ok && fscanf(f, " obj %d %d %d %d %d %d %d %d %d %d %d %d %d %d %d", &a[0], &a[1], &a[2], &a[3], &a[4], &a[5], &a[6], &a[7],
                        &a[8], &a[9], &a[10], &a[11], &a[12], &a[13], &a[14]) == 15) {
        int id = a[0], parent;
        while (id >= cap) { map = realloc(map, 2 * cap * sizeof(int)); memset(map + cap, 0, cap * sizeof(int)); cap *= 2; }
        if (id == 0) { map[0] = 0; parent = -1; }
        else {
            parent = a[1] == 0 ? 0 : (a[1] < cap ? map[a[1]] : -1);
            int nid = new_obj(parent, a[2]);
            if (nid < 0) { ok = FALSE; break; }
            if (id != nid && !get(id)) { OblanorChangeId(nid, id); nid = id; }
            map[id] = nid;
        }
        Obj scratch = { 0 }, *o = id == 0 && insert ? &scratch : &DB->o[map[id]];
        o->level = a[3]; o->mode = a[4]; o->status = a[5]; o->mark = a[6]; o->hasCol = a[7];
        for (int i = 0; i < 4; i++) o->col[i] = a[8 + i];
        double fr[12];
        for (int i = 0; i < 12; i++) ok = ok && fscanf(f, "%lf", &fr[i]) == 1;
        if (id) memcpy(o->fr, fr, sizeof fr);
        o->npts = a[12]; o->pts = realloc(o->pts, (3 * a[12] + 1) * sizeof(double));
        for (int i = 0; i < 3 * a[12]; i++) ok = ok && fscanf(f, "%lf", &o->pts[i]) == 1;
        o->nnum = a[13]; o->num = realloc(o->num, (a[13] + 1) * sizeof(double));
        for (int i = 0; i < a[13]; i++) ok = ok && fscanf(f, "%lf", &o->num[i]) == 1;
        fgets(line, sizeof line, f);
        char *v;
        if ((v = read_tag(f, "name", line, sizeof line)) && *v) set_str(&o->name, unescape(v));
        if ((v = read_tag(f, "text", line, sizeof line)) && *v) set_str(&o->text, unescape(v));
        for (int i = 0; i < a[14] && fgets(line, sizeof line, f); i++) {
            line[strcspn(line, "\r\n")] = 0;
            char *eq = strchr(line, '=');
            if (!eq) continue;
            *eq = 0;
            o->info = realloc(o->info, (o->ninfo + 1) * sizeof(Info));
            o->info[o->ninfo].key = strdup(line); o->info[o->ninfo++].val = strdup(unescape(eq + 1));
        }
        obj_free(&scratch);
    }
    fclose(f); free(map);
    return ok;
}
int32_t OblanorNewFile(void) { ensure_db(); int m = DB->modEnabled; db_reset(DB); DB->modEnabled = m; return TRUE; }
int32_t OblanorOpenFile(const uint16_t *sFilePath)
{
    OblanorNewFile();
    int m = DB->modEnabled;
    DB->modEnabled = 0;
    int ok = read_file(sFilePath, FALSE);
    DB->modEnabled = m;
    if (!ok) { OblanorNewFile(); return FALSE; }
    int p = OblanorGetFirstPart(0);
    if (p >= 0) OblanorSetCurrPartLayer(p, OblanorGetFirstLayer(p, 0));
    OblanorSetCurrFilePath(sFilePath);
    DB->modified = 0;
    return TRUE;
}
int32_t OblanorInsertFile(const uint16_t *sFilePath) { ensure_db(); int ok = read_file(sFilePath, TRUE); if (ok) touch(); return ok; }
int32_t OblanorSaveFile(const uint16_t *sFilePath, int32_t nFlag)
{
    ensure_db();
    int root = 0;
    if (!write_file(sFilePath, 1, &root)) return FALSE;
    OblanorSetCurrFilePath(sFilePath);
    DB->modified = 0;
    return TRUE;
}
int32_t OblanorSaveObjToFile(int32_t nIdsCount, int32_t *nIds, const uint16_t *sFilePath, int32_t nFlag)
{
    ensure_db();
    for (int i = 0; i < nIdsCount; i++) if (!get(nIds[i]) || nIds[i] == 0) return FALSE;
    char *p = u8(sFilePath);
    FILE *f = fopen(p, "w");
    free(p);
    if (!f) return FALSE;
    /* the objects are written under a root of their own, with their global position */
    fprintf(f, "BelriZo-stand-in project 1\n");
    fprintf(f, "obj 0 -1 %d 1 1 1 0 0 0 0 0 0 0 0 0\n0 0 0 1 0 0 0 1 0 0 0 1\nname=\ntext=\n", GT_GROUP);
    fclose(f);
    int m = DB->modEnabled;
    DB->modEnabled = 0;
    int tmp = new_obj(0, GT_GROUP), ok = TRUE;
    for (int i = 0; i < nIdsCount; i++) copy_rec(nIds[i], tmp, POS_LAST_SON, 1);
    p = u8(sFilePath); f = fopen(p, "a"); free(p);
    for (int c = DB->o[tmp].first; f && c >= 0; c = DB->o[c].next) { DB->o[c].parent = 0; write_obj(f, c); DB->o[c].parent = tmp; }
    ok = f && fclose(f) == 0;
    erase_rec(tmp);
    DB->modEnabled = m;
    return ok;
}

/* ------------------------------------------------------------------ ini files */
static char *ini_path(const uint16_t *s) { char *p = u8(s); if (!*p && iniFile) { free(p); p = strdup(iniFile); } return p; }
int32_t OblanorGetStringUtf8FromIni(const uint16_t *sSec, const uint16_t *sKey, const uint16_t *sDef, void **pString, const uint16_t *sIniFile)
{
    char *path = ini_path(sIniFile), *sec = u8(sSec), *key = u8(sKey), *def = u8(sDef), line[4096], *val = NULL;
    FILE *f = fopen(path, "r");
    int in = 0;
    while (f && !val && fgets(line, sizeof line, f)) {
        char *s = trim(line);
        if (*s == '[') { char *e = strchr(s, ']'); if (e) *e = 0; in = !strcasecmp(s + 1, sec); continue; }
        char *eq = strchr(s, '=');
        if (in && eq) { *eq = 0; if (!strcasecmp(trim(s), key)) val = strdup(trim(eq + 1)); }
    }
    if (f) fclose(f);
    /* a missing key, section or file gives the default */
    int ok = *path != 0;
    if (ok) put_str(pString, val ? val : def);
    free(val); free(path); free(sec); free(key); free(def);
    return ok;
}
int32_t OblanorWriteStringUtf8toIni(const uint16_t *sSec, const uint16_t *sKey, const uint16_t *sVal, const uint16_t *sIniFile)
{
    char *path = ini_path(sIniFile), *sec = u8(sSec), *key = u8(sKey), *val = u8(sVal), line[4096];
    size_t cap = 4096, n = 0;
    char *out = malloc(cap);
    int in = 0, done = 0, seen = 0;
#define APPEND(s) do { size_t l = strlen(s); while (n + l + 2 > cap) out = realloc(out, cap *= 2); memcpy(out + n, s, l); n += l; } while (0)
    FILE *f = fopen(path, "r");
    while (f && fgets(line, sizeof line, f)) {
        char copy[4096];
        strcpy(copy, line);
        char *s = trim(copy);
        if (*s == '[') {
            if (in && !done) { APPEND(key); APPEND("="); APPEND(val); APPEND("\n"); done = 1; }
            char *e = strchr(s, ']'); if (e) *e = 0;
            in = !strcasecmp(s + 1, sec); seen |= in;
        } else if (in && !done) {
            char *eq = strchr(s, '=');
            if (eq) { *eq = 0; if (!strcasecmp(trim(s), key)) { APPEND(key); APPEND("="); APPEND(val); APPEND("\n"); done = 1; continue; } }
        }
        APPEND(line);
        if (n && out[n - 1] != '\n') APPEND("\n");
    }
    if (f) fclose(f);
    if (!done) { if (!seen) { APPEND("["); APPEND(sec); APPEND("]\n"); } APPEND(key); APPEND("="); APPEND(val); APPEND("\n"); }
    f = fopen(path, "w");
    int ok = f && fwrite(out, 1, n, f) == n;
    if (f) ok = fclose(f) == 0 && ok;
    free(out); free(path); free(sec); free(key); free(val);
    return ok;
}

/* ------------------------------------------------------------------ Lua */
static lua_State *L;
static char *luaErr;
static lua_State *lua(void) { if (!L) { L = luaL_newstate(); luaL_openlibs(L); } return L; }
static int lua_fail(void) { set_str(&luaErr, lua_tostring(L, -1)); lua_settop(L, 0); return FALSE; }
static int lua_run(const char *code, const char *name)
{
    if (luaL_loadbuffer(lua(), code, strlen(code), name) || lua_pcall(L, 0, LUA_MULTRET, 0)) return lua_fail();
    return TRUE;
}
static int lua_eval(const uint16_t *sLine)
{
    char *e = u8(sLine), *code = malloc(strlen(e) + 8);
    sprintf(code, "return %s", e);
    int ok = lua_run(code, e);
    free(e); free(code);
    return ok;
}
int32_t OblanorLuaEvalNumExpr(const uint16_t *sLine, double *dVal)
{
    if (!lua_eval(sLine)) return FALSE;
    int isnum;
    double d = lua_tonumberx(L, 1, &isnum);
    lua_settop(L, 0);
    if (!isnum) { set_str(&luaErr, "the expression is not a number"); return FALSE; }
    *dVal = d;
    return TRUE;
}
int32_t OblanorLuaEvalStringExpr(const uint16_t *sLine, void **psVal)
{
    if (psVal) *psVal = NULL;
    if (!lua_eval(sLine)) return FALSE;
    const char *s = lua_tostring(L, 1);
    if (!s) { lua_settop(L, 0); set_str(&luaErr, "the expression is not a string"); return FALSE; }
    put_str(psVal, s); lua_settop(L, 0);
    return TRUE;
}
int32_t OblanorLuaExecLine(const uint16_t *sLine) { char *s = u8(sLine); int ok = lua_run(s, s); free(s); if (ok) lua_settop(L, 0); return ok; }
int32_t OblanorLuaExecFile(const uint16_t *sFilePath, int32_t bLogInfo)
{
    char *p = u8(sFilePath);
    int ok = !(luaL_loadfile(lua(), p) || lua_pcall(L, 0, 0, 0));
    free(p);
    return ok ? TRUE : lua_fail();
}
int32_t OblanorLuaRequire(const uint16_t *sFilePath)
{
    char *p = u8(sFilePath), *code = malloc(strlen(p) * 2 + 32), *q = code;
    q += sprintf(q, "require(\"");
    for (char *c = p; *c; c++) { if (*c == '"' || *c == '\\') *q++ = '\\'; *q++ = *c; }
    sprintf(q, "\")");
    int ok = lua_run(code, "require");
    free(p); free(code);
    if (ok) lua_settop(L, 0);
    return ok;
}
int32_t OblanorSetLuaLibs(const uint16_t *sLuaLibsDir)
{
    char *d = u8(sLuaLibsDir);
    lua_getglobal(lua(), "package");
    lua_pushfstring(L, "%s/?.lua;%s", d, LUA_PATH_DEFAULT);
    lua_setfield(L, -2, "path");
    lua_settop(L, 0);
    free(d);
    return TRUE;
}
int32_t OblanorLuaGetLastError(void **psVal) { return put_str(psVal, luaErr ? luaErr : ""); }
int32_t OblanorLuaExistsFunction(const uint16_t *sFun)
{ char *s = u8(sFun); lua_getglobal(lua(), s); int r = lua_isfunction(L, -1); lua_settop(L, 0); free(s); return r; }
int32_t OblanorLuaCallFunction(const uint16_t *sFun)
{ char *s = u8(sFun); lua_getglobal(lua(), s); free(s); if (lua_pcall(L, 0, 0, 0)) return lua_fail(); return TRUE; }
int32_t OblanorLuaCreateGlobTable(const uint16_t *sTable) { char *s = u8(sTable); lua_newtable(lua()); lua_setglobal(L, s); free(s); return TRUE; }
static int glob_get(const uint16_t *sVar) { char *s = u8(sVar); lua_getglobal(lua(), s); free(s); return !lua_isnil(L, -1); }
static void glob_set(const uint16_t *sVar) { char *s = u8(sVar); lua_setglobal(L, s); free(s); }
int32_t OblanorLuaResetGlobVar(const uint16_t *sVar) { lua_pushnil(lua()); glob_set(sVar); return TRUE; }
int32_t OblanorLuaSetGlobBoolVar(const uint16_t *sVar, int32_t bVal) { lua_pushboolean(lua(), bVal); glob_set(sVar); return TRUE; }
int32_t OblanorLuaSetGlobIntVar(const uint16_t *sVar, int32_t nVal) { lua_pushinteger(lua(), nVal); glob_set(sVar); return TRUE; }
int32_t OblanorLuaSetGlobNumVar(const uint16_t *sVar, double dVal) { lua_pushnumber(lua(), dVal); glob_set(sVar); return TRUE; }
int32_t OblanorLuaSetGlobStringVar(const uint16_t *sVar, const uint16_t *sVal) { char *s = u8(sVal); lua_pushstring(lua(), s); free(s); glob_set(sVar); return TRUE; }
static void push3(const double *v)
{
    static const char *K[3] = { "x", "y", "z" };
    lua_newtable(lua());
    for (int i = 0; i < 3; i++) { lua_pushnumber(L, v[i]); lua_setfield(L, -2, K[i]); }
}
int32_t OblanorLuaSetGlobPointVar(const uint16_t *sVar, double *ptVal) { push3(ptVal); glob_set(sVar); return TRUE; }
int32_t OblanorLuaSetGlobVectorVar(const uint16_t *sVar, double *vtVal) { push3(vtVal); glob_set(sVar); return TRUE; }
int32_t OblanorLuaGetGlobBoolVar(const uint16_t *sVar, int32_t *bVal)
{ int ok = glob_get(sVar) && lua_isboolean(L, -1); if (ok) *bVal = lua_toboolean(L, -1); lua_settop(L, 0); return ok; }
int32_t OblanorLuaGetGlobIntVar(const uint16_t *sVar, int32_t *nVal)
{ int ok = 0; if (glob_get(sVar)) { lua_Integer n = lua_tointegerx(L, -1, &ok); if (ok) *nVal = (int32_t)n; } lua_settop(L, 0); return ok; }
int32_t OblanorLuaGetGlobNumVar(const uint16_t *sVar, double *dVal)
{ int ok = 0; if (glob_get(sVar)) { double d = lua_tonumberx(L, -1, &ok); if (ok) *dVal = d; } lua_settop(L, 0); return ok; }
int32_t OblanorLuaGetGlobStringVar(const uint16_t *sVar, void **psVal)
{ if (psVal) *psVal = NULL; int ok = glob_get(sVar) && lua_type(L, -1) == LUA_TSTRING; if (ok) put_str(psVal, lua_tostring(L, -1)); lua_settop(L, 0); return ok; }
static int get3(const uint16_t *sVar, double *v)
{
    static const char *K[3] = { "x", "y", "z" };
    int ok = glob_get(sVar) && lua_istable(L, -1);
    for (int i = 0; ok && i < 3; i++) { lua_getfield(L, -1, K[i]); v[i] = lua_tonumberx(L, -1, &ok); lua_pop(L, 1); }
    lua_settop(L, 0);
    return ok;
}
int32_t OblanorLuaGetGlobPointVar(const uint16_t *sVar, double *ptVal) { return get3(sVar, ptVal); }
int32_t OblanorLuaGetGlobVectorVar(const uint16_t *sVar, double *vtVal) { return get3(sVar, vtVal); }

/* ------------------------------------------------------------------ creation */
/* each object keeps the points it was made from; what the real kernel derives is added only where
 * it is plain arithmetic (the end of a line given by direction and length) */
int32_t OblanorCreateGeoPoint(int32_t nParentId, double *PtP, int32_t nRefType) { return create(nParentId, GT_GEO_POINT, nRefType, 1, PtP); }
int32_t OblanorCreateGeoVector(int32_t nParentId, double *vtV, double *PtB, int32_t nRefType)
{
    double e[3] = { PtB[0] + vtV[0], PtB[1] + vtV[1], PtB[2] + vtV[2] };
    return create(nParentId, GT_GEO_VECTOR, nRefType, 2, PtB, e);
}
int32_t OblanorCreateLine(int32_t nParentId, double *PtStart, double *PtEnd, int32_t nRefType) { return create(nParentId, GT_CRV_LINE, nRefType, 2, PtStart, PtEnd); }
int32_t OblanorCreateLineEx(int32_t nParentId, double *PtStart, int32_t nSepS, int32_t nIdS, double *PtEnd, int32_t nSepE, int32_t nIdE, int32_t nRefType)
{ return create(nParentId, GT_CRV_LINE, nRefType, 2, PtStart, PtEnd); }
int32_t OblanorCreateLinePVL(int32_t nParentId, double *PtStart, double *VtDir, double dLen, int32_t nRefType)
{
    double d[3] = { VtDir[0], VtDir[1], VtDir[2] }, e[3];
    if (!normalize(d, 1e-9)) return -1;
    for (int i = 0; i < 3; i++) e[i] = PtStart[i] + d[i] * dLen;
    return create(nParentId, GT_CRV_LINE, nRefType, 2, PtStart, e);
}
int32_t OblanorCreateLinePDL(int32_t nParentId, double *PtStart, double dDirDeg, double dLen, int32_t nRefType)
{
    double d[3] = { cos(dDirDeg * M_PI / 180), sin(dDirDeg * M_PI / 180), 0 };
    return OblanorCreateLinePVL(nParentId, PtStart, d, dLen, nRefType);
}
static int with_nums(int id, int n, const double *d) { for (int i = 0; id >= 0 && i < n; i++) add_num(id, d[i]); return id; }
int32_t OblanorCreateArc(int32_t nParentId, double *PtCen, double dRad, double dAngIniDeg, double dAngCenDeg, double dDeltaN, int32_t nRefType)
{ double d[4] = { dRad, dAngIniDeg, dAngCenDeg, dDeltaN }; return with_nums(create(nParentId, GT_CRV_ARC, nRefType, 1, PtCen), 4, d); }
int32_t OblanorCreateArc2PD(int32_t nParentId, double *PtStart, double *PtEnd, double dDirSDeg, int32_t nRefType)
{ return with_nums(create(nParentId, GT_CRV_ARC, nRefType, 2, PtStart, PtEnd), 1, &dDirSDeg); }
int32_t OblanorCreateArc2PDEx(int32_t nParentId, double *PtStart, double *PtEnd, int32_t nSepE, int32_t nIdE, double dDirSDeg, int32_t nRefType)
{ return OblanorCreateArc2PD(nParentId, PtStart, PtEnd, dDirSDeg, nRefType); }
int32_t OblanorCreateArc2PR(int32_t nParentId, double *PtStart, double *PtEnd, double dRad, int32_t bCCW, int32_t nRefType)
{ double d[2] = { dRad, bCCW }; return with_nums(create(nParentId, GT_CRV_ARC, nRefType, 2, PtStart, PtEnd), 2, d); }
int32_t OblanorCreateArc2PV(int32_t nParentId, double *PtStart, double *PtEnd, double *VtDirS, int32_t nRefType)
{ return with_nums(create(nParentId, GT_CRV_ARC, nRefType, 2, PtStart, PtEnd), 3, VtDirS); }
int32_t OblanorCreateArc3P(int32_t nParentId, double *PtStart, double *PtMid, double *PtEnd, int32_t nRefType) { return create(nParentId, GT_CRV_ARC, nRefType, 3, PtStart, PtMid, PtEnd); }
int32_t OblanorCreateArcC2P(int32_t nParentId, double *PtCen, double *PtStart, double *PtEnd, int32_t nRefType) { return create(nParentId, GT_CRV_ARC, nRefType, 3, PtCen, PtStart, PtEnd); }
int32_t OblanorCreateArcC2PEx(int32_t nParentId, double *PtCen, double *PtStart, int32_t nSepS, int32_t nIdS, double *PtEnd, int32_t nRefType)
{ return OblanorCreateArcC2P(nParentId, PtCen, PtStart, PtEnd, nRefType); }
int32_t OblanorCreateBiArc(int32_t nParentId, double *PtStart, double *PtEnd, double dDirSDeg, double dDirEDeg, double dPar, int32_t nRefType)
{ double d[3] = { dDirSDeg, dDirEDeg, dPar }; return with_nums(create(nParentId, GT_CRV_COMPO, nRefType, 2, PtStart, PtEnd), 3, d); }
int32_t OblanorCreateCircle(int32_t nParentId, double *PtCen, double dRad, int32_t nRefType) { return with_nums(create(nParentId, GT_CRV_ARC, nRefType, 1, PtCen), 1, &dRad); }
int32_t OblanorCreateCircle2P(int32_t nParentId, double *PtStart, double *PtEnd, int32_t nRefType) { return create(nParentId, GT_CRV_ARC, nRefType, 2, PtStart, PtEnd); }
int32_t OblanorCreateCircle3P(int32_t nParentId, double *PtStart, double *PtMid, double *PtEnd, int32_t nRefType) { return create(nParentId, GT_CRV_ARC, nRefType, 3, PtStart, PtMid, PtEnd); }
int32_t OblanorCreateCircleCP(int32_t nParentId, double *PtCen, double *PtOn, int32_t nRefType) { return create(nParentId, GT_CRV_ARC, nRefType, 2, PtCen, PtOn); }
int32_t OblanorCreateCircleCPEx(int32_t nParentId, double *PtCen, double *PtOn, int32_t nSepO, int32_t nIdO, int32_t nRefType) { return OblanorCreateCircleCP(nParentId, PtCen, PtOn, nRefType); }
int32_t OblanorCreateRectangle2P(int32_t nParentId, double *PtStart, double *PtCross, int32_t nRefType) { return create(nParentId, GT_CRV_COMPO, nRefType, 2, PtStart, PtCross); }
int32_t OblanorCreateRectangle3P(int32_t nParentId, double *PtStart, double *PtCross, double *PtDir, int32_t nRefType) { return create(nParentId, GT_CRV_COMPO, nRefType, 3, PtStart, PtCross, PtDir); }
static int polygon(int nParentId, int n, double *a, double *b, int nRefType) { double d = n; return n < 3 ? -1 : with_nums(create(nParentId, GT_CRV_COMPO, nRefType, 2, a, b), 1, &d); }
int32_t OblanorCreatePolygonFromApothem(int32_t nParentId, int32_t nNumSides, double *PtCen, double *PtMid, int32_t nRefType) { return polygon(nParentId, nNumSides, PtCen, PtMid, nRefType); }
int32_t OblanorCreatePolygonFromRadius(int32_t nParentId, int32_t nNumSides, double *PtCen, double *PtCorn, int32_t nRefType) { return polygon(nParentId, nNumSides, PtCen, PtCorn, nRefType); }
int32_t OblanorCreatePolygonFromSide(int32_t nParentId, int32_t nNumSides, double *PtStart, double *PtFin, int32_t nRefType) { return polygon(nParentId, nNumSides, PtStart, PtFin, nRefType); }
int32_t OblanorCreateCurveBezier(int32_t nParentId, int32_t nNumCtrlPts, double *dData, int32_t nRefType)
{
    if (nNumCtrlPts < 1) return -1;
    int id = new_obj(nParentId, GT_CRV_BEZ);
    for (int i = 0; id >= 0 && i <= nNumCtrlPts; i++) add_pnt(id, dData + 3 * i, nRefType);
    return id;
}
/* a composite curve holds its curves' points, global where they are read, in order */
static int is_curve(int id) { Obj *o = get(resolve(id)); return o && o->type >= GT_CRV_LINE && o->type < GT_SRF_MESH; }
static void compo_add(int id, int c, int atEnd)
{
    int n0 = DB->o[id].npts, k = DB->o[c].npts;
    double g[12], p[3];
    glob_frame(DB->o[c].parent, g);
    for (int i = 0; i < k; i++) { memcpy(p, DB->o[c].pts + 3 * i, 24); pnt_to_glob(p, g); add_pnt(id, p, RT_GLOB); }
    if (!atEnd) {   /* the new points go before the old ones */
        double *t = malloc(24 * (n0 + k) + 24), *q = DB->o[id].pts;
        memcpy(t, q + 3 * n0, 24 * k); memcpy(t + 3 * k, q, 24 * n0);
        free(q); DB->o[id].pts = t;
    }
}
int32_t OblanorCreateCurveCompo(int32_t nParentId, int32_t nCrvIdCount, int32_t *nCrvId, int32_t bCrvErase)
{
    for (int i = 0; i < nCrvIdCount; i++) if (!is_curve(nCrvId[i])) return -1;
    int id = nCrvIdCount > 0 ? new_obj(nParentId, GT_CRV_COMPO) : -1;
    for (int i = 0; id >= 0 && i < nCrvIdCount; i++) compo_add(id, resolve(nCrvId[i]), TRUE);
    for (int i = 0; id >= 0 && bCrvErase && i < nCrvIdCount; i++) OblanorErase(nCrvId[i]);
    return id;
}
int32_t OblanorAddCurveCompoCurve(int32_t nId, int32_t nAddCrvId, int32_t bEraseOrig, int32_t bEndVsStart)
{
    Obj *o = get(resolve(nId));
    if (!o || o->type != GT_CRV_COMPO || !is_curve(nAddCrvId) || resolve(nAddCrvId) == resolve(nId)) return FALSE;
    compo_add(resolve(nId), resolve(nAddCrvId), bEndVsStart);
    if (bEraseOrig) OblanorErase(nAddCrvId);
    touch();
    return TRUE;
}
static int text_obj(int nParentId, double *ptP, const uint16_t *sText, double dH, int nRefType)
{
    int id = create(nParentId, GT_EXT_TEXT, nRefType, 1, ptP);
    if (id >= 0) { set_text(id, sText); add_num(id, dH); }
    return id;
}
int32_t OblanorCreateText(int32_t nParentId, double *ptP, const uint16_t *sText, double dH, int32_t nRefType) { return text_obj(nParentId, ptP, sText, dH, nRefType); }
int32_t OblanorCreateTextEx(int32_t nParentId, double *ptP, double dAngRotDeg, const uint16_t *sText, const uint16_t *sFont, int32_t bItalic, double dH, int32_t nRefType)
{ return text_obj(nParentId, ptP, sText, dH, nRefType); }
int32_t OblanorCreateTextAdv(int32_t nParentId, double *ptP, double dAngRotDeg, const uint16_t *sText, const uint16_t *sFont, int32_t nW, int32_t bItalic, double dH, double dRat, double dAddAdv, int32_t nInsPos, int32_t nRefType)
{ return text_obj(nParentId, ptP, sText, dH, nRefType); }
int32_t OblanorTextGetContent(int32_t nId, void **pString) { Obj *o = get(resolve(nId)); if (pString) *pString = NULL; return o && o->type == GT_EXT_TEXT && put_str(pString, o->text); }
int32_t OblanorTextGetHeight(int32_t nId, double *dH) { Obj *o = get(resolve(nId)); if (!o || o->type != GT_EXT_TEXT || o->nnum < 1) return FALSE; *dH = o->num[0]; return TRUE; }
static int dim(int id, const uint16_t *sText) { if (id >= 0) set_text(id, sText); return id; }
int32_t OblanorCreateAlignedDimension(int32_t nParentId, double *ptP1, double *ptP2, double *ptDim, const uint16_t *sText, int32_t nRefType)
{ return dim(create(nParentId, GT_EXT_DIMENSION, nRefType, 3, ptP1, ptP2, ptDim), sText); }
int32_t OblanorCreateHorizontalDimension(int32_t nParentId, double *ptP1, double *ptP2, double *ptDim, const uint16_t *sText, int32_t nRefType)
{ return dim(create(nParentId, GT_EXT_DIMENSION, nRefType, 3, ptP1, ptP2, ptDim), sText); }
int32_t OblanorCreateVerticalDimension(int32_t nParentId, double *ptP1, double *ptP2, double *ptDim, const uint16_t *sText, int32_t nRefType)
{ return dim(create(nParentId, GT_EXT_DIMENSION, nRefType, 3, ptP1, ptP2, ptDim), sText); }
int32_t OblanorCreateAngularDimension(int32_t nParentId, double *ptV, double *ptP1, double *ptP2, double *ptDim, const uint16_t *sText, int32_t nRefType)
{ return dim(create(nParentId, GT_EXT_DIMENSION, nRefType, 4, ptV, ptP1, ptP2, ptDim), sText); }
int32_t OblanorCreateAngularDimensionEx(int32_t nParentId, double *ptV1, double *ptP1, double *ptV2, double *ptP2, double *ptDim, const uint16_t *sText, int32_t nRefType)
{ return dim(create(nParentId, GT_EXT_DIMENSION, nRefType, 5, ptV1, ptP1, ptV2, ptP2, ptDim), sText); }
int32_t OblanorCreateSurfFrRectangle(int32_t nParentId, double *ptMin, double *ptMax, int32_t nRefType) { return create(nParentId, GT_SRF_FRGN, nRefType, 2, ptMin, ptMax); }
int32_t OblanorCreateSurfTmBBox(int32_t nParentId, double *ptMin, double *ptMax, int32_t nRefType) { return create(nParentId, GT_SRF_MESH, nRefType, 2, ptMin, ptMax); }
int32_t OblanorCreateSurfTmSphere(int32_t nParentId, double *ptOrig, double dRad, double dLinTol, int32_t nRefType)
{ return dRad <= 0 ? -1 : with_nums(create(nParentId, GT_SRF_MESH, nRefType, 1, ptOrig), 1, &dRad); }
