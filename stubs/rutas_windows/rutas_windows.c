/* Stand-in for the Windows file system under Mono, whose own path mapping (MONO_IOMAP) no longer
 * covers File.Exists, file copies or starting programs: the programs name files as C:\ZalvoTix-E\...
 * (and z:\...). Loaded with LD_PRELOAD, this turns each path that holds a backslash or a drive letter
 * into the path of the tree here: "C:\ZalvoTix-E\FE\x.exe" -> "/C:/ZalvoTix-E/FE/x.exe".
 * It covers the C library calls that Mono, its native helpers and libgdiplus make on file names. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <fcntl.h>
#include <limits.h>
#include <stdarg.h>
#include <stdio.h>
#include <string.h>
#include <sys/stat.h>
#include <sys/statfs.h>
#include <sys/statvfs.h>
#include <sys/time.h>
#include <dirent.h>
#include <unistd.h>
#include <utime.h>
#include <ctype.h>

static const char *ruta(const char *p, char *buf) {
    if (!p || strlen(p) + 2 >= PATH_MAX) return p;
    /* A drive letter at the start or after a "/" (Mono puts the current directory before "C:\...")
       starts the path again at the root. */
    const char *unidad = 0;
    for (const char *q = p; *q && !unidad; q++)
        if ((q == p || q[-1] == '/') && isalpha((unsigned char)q[0]) && q[1] == ':' && (q[2] == '\\' || q[2] == '/')) unidad = q;
    if (!unidad && !strchr(p, '\\')) return p;
    char *o = buf;
    if (unidad) { *o++ = '/'; p = unidad; }
    for (; *p; p++) *o++ = (*p == '\\') ? '/' : *p;
    *o = 0;
    return buf;
}

#define SIGUIENTE(tipo, nombre) static tipo (*real)() = 0; if (!real) real = (tipo (*)())dlsym(RTLD_NEXT, nombre)
#define UNA(tipo, nombre, firma, llamada) \
    tipo nombre firma { char b[PATH_MAX]; SIGUIENTE(tipo, #nombre); return real llamada; }

int open(const char *p, int f, ...) {
    char b[PATH_MAX]; mode_t m = 0; va_list a; va_start(a, f); if (f & (O_CREAT | O_TMPFILE)) m = va_arg(a, mode_t); va_end(a);
    SIGUIENTE(int, "open"); return real(ruta(p, b), f, m);
}
int open64(const char *p, int f, ...) {
    char b[PATH_MAX]; mode_t m = 0; va_list a; va_start(a, f); if (f & (O_CREAT | O_TMPFILE)) m = va_arg(a, mode_t); va_end(a);
    SIGUIENTE(int, "open64"); return real(ruta(p, b), f, m);
}
UNA(FILE *, fopen, (const char *p, const char *m), (ruta(p, b), m))
UNA(FILE *, fopen64, (const char *p, const char *m), (ruta(p, b), m))
UNA(int, stat, (const char *p, struct stat *s), (ruta(p, b), s))
UNA(int, lstat, (const char *p, struct stat *s), (ruta(p, b), s))
UNA(int, stat64, (const char *p, struct stat64 *s), (ruta(p, b), s))
UNA(int, lstat64, (const char *p, struct stat64 *s), (ruta(p, b), s))
UNA(int, access, (const char *p, int m), (ruta(p, b), m))
UNA(int, chdir, (const char *p), (ruta(p, b)))
UNA(int, chmod, (const char *p, mode_t m), (ruta(p, b), m))
UNA(int, mkdir, (const char *p, mode_t m), (ruta(p, b), m))
UNA(int, rmdir, (const char *p), (ruta(p, b)))
UNA(int, unlink, (const char *p), (ruta(p, b)))
UNA(DIR *, opendir, (const char *p), (ruta(p, b)))
UNA(ssize_t, readlink, (const char *p, char *d, size_t n), (ruta(p, b), d, n))
UNA(char *, realpath, (const char *p, char *d), (ruta(p, b), d))
UNA(int, statfs, (const char *p, struct statfs *s), (ruta(p, b), s))
UNA(int, statvfs, (const char *p, struct statvfs *s), (ruta(p, b), s))
UNA(int, utime, (const char *p, const struct utimbuf *t), (ruta(p, b), t))
UNA(int, utimes, (const char *p, const struct timeval t[2]), (ruta(p, b), t))
/* Mono starts a managed program as "mono C:\ZalvoTix-E\x.exe ...": the program's path is given in
   this tree's form, so that the new process looks for the program's libraries beside it. */
static char *const *argumentos(const char *p, char *const v[], char *b, char **copia) {
    const char *nombre = strrchr(p, '/');
    if (strncmp(nombre ? nombre + 1 : p, "mono", 4) != 0) return v;
    int i = 0;
    for (; v[i] && i < 255; i++) copia[i] = v[i];
    copia[i] = 0;
    for (i = 1; copia[i]; i++) {
        size_t n = strlen(copia[i]);
        if (n > 4 && strcmp(copia[i] + n - 4, ".exe") == 0) { copia[i] = (char *)ruta(copia[i], b); break; }
    }
    return copia;
}
#define EJECUTA(nombre, firma, llamada) \
    int nombre firma { char b[PATH_MAX], ba[PATH_MAX]; char *copia[256]; SIGUIENTE(int, #nombre); return real llamada; }
EJECUTA(execv, (const char *p, char *const v[]), (ruta(p, b), argumentos(p, v, ba, copia)))
EJECUTA(execve, (const char *p, char *const v[], char *const e[]), (ruta(p, b), argumentos(p, v, ba, copia), e))
EJECUTA(execvp, (const char *p, char *const v[]), (ruta(p, b), argumentos(p, v, ba, copia)))

int rename(const char *o, const char *n) { char b1[PATH_MAX], b2[PATH_MAX]; SIGUIENTE(int, "rename"); return real(ruta(o, b1), ruta(n, b2)); }
int link(const char *o, const char *n) { char b1[PATH_MAX], b2[PATH_MAX]; SIGUIENTE(int, "link"); return real(ruta(o, b1), ruta(n, b2)); }
int symlink(const char *o, const char *n) { char b1[PATH_MAX], b2[PATH_MAX]; SIGUIENTE(int, "symlink"); return real(ruta(o, b1), ruta(n, b2)); }
