/* Stands in for the vendor DLLs of 002_cnvif64: MDrafCv64 (the drawing converter) and MDrafCmd64 (the
 * protector). A converter for the host's own formats cannot be had: CvDataMix writes the output file as a
 * copy of the input under one line naming the conversion mode, and appends one line per conversion to
 * convert.log in the log folder it is given. The DXF-parameter functions answer from the parameter file
 * last given to SetDXFParam, read as "key=value" lines (Paper=1, OldCnv=1); a DXF has one layout here.
 * The parameter dialog answers the file named by MDRAF_DXFPARAM (the user's choice) when set.
 * The protector always refuses, as a licence stand-in must.
 * Strings come as UTF-8 (Mono); the callers' "\" separators become "/" and a drive letter is dropped. */
#include <stdio.h>
#include <string.h>
#include <strings.h>
#include <stdlib.h>
#include <time.h>

static char prm_file[4096];

static void unix_path(char *dst, const char *src, size_t n)
{
    if (src && ((src[0] | 32) >= 'a' && (src[0] | 32) <= 'z') && src[1] == ':') src += 2; /* as MONO_IOMAP */
    snprintf(dst, n, "%s", src ? src : "");
    for (char *p = dst; *p; p++)
        if (*p == '\\') *p = '/';
}

/* MDrafCmd64 */
int InitProtector(void) { return 1; } /* > 0: no licence */
void ExitProtector(void) {}

/* MDrafCv64 */
int CvDataMix(const char *in, const char *out, int mode, const char *logDir)
{
    char src[4096], dst[4096], log[4200];
    unix_path(src, in, sizeof src);
    unix_path(dst, out, sizeof dst);
    FILE *fi = fopen(src, "rb"), *fo = fi ? fopen(dst, "wb") : NULL;
    int ok = fo != NULL;
    if (fo) {
        char buf[8192];
        size_t n;
        fprintf(fo, "converted from %s, mode %d\n", in, mode);
        while ((n = fread(buf, 1, sizeof buf, fi)) > 0) fwrite(buf, 1, n, fo);
        fclose(fo);
    }
    if (fi) fclose(fi);
    if (logDir && *logDir) {
        unix_path(log, logDir, sizeof log - 16);
        strcat(log, "/convert.log");
        FILE *fl = fopen(log, "a");
        if (fl) {
            char when[32];
            time_t t = time(NULL);
            strftime(when, sizeof when, "%Y/%m/%d %H:%M:%S", localtime(&t));
            fprintf(fl, "%s %s -> %s mode %d %s\n", when, in, out, mode, ok ? "OK" : "NG");
            fclose(fl);
        }
    }
    return ok;
}

void SetDXFParam(const char *path) { unix_path(prm_file, path, sizeof prm_file); }

static int prm_flag(const char *key)
{
    char line[1024];
    size_t k = strlen(key);
    int v = 0;
    FILE *f = fopen(prm_file, "r");
    if (!f) return 0;
    while (fgets(line, sizeof line, f))
        if (strncasecmp(line, key, k) == 0 && line[k] == '=') v = atoi(line + k + 1) != 0;
    fclose(f);
    return v;
}

int GetDxfPrmPaper(void) { return prm_flag("Paper"); }
int GetDxfPrmOldCnv(void) { return prm_flag("OldCnv"); }
int GetDxfLayoutCnt(const char *dxf) { (void)dxf; return 1; }
void GetDxfLayoutName(int pos, char *layout) { (void)pos; strcpy(layout, "Model"); }

/* The parameter dialog: answers OK with the user's choice, the parameter file named by MDRAF_DXFPARAM
 * when set, else the file in use (folder and name); it leaves the buffers empty (cancel) when neither is set. */
void DlgDxfParam(int hwnd, char *prmPath, char *prmFile, int bLoad)
{
    (void)hwnd; (void)bLoad;
    char chosen[4096];
    const char *env = getenv("MDRAF_DXFPARAM");
    unix_path(chosen, env && *env ? env : prm_file, sizeof chosen);
    char *slash = strrchr(chosen, '/');
    if (!slash) return;
    snprintf(prmPath, 1024, "%.*s", (int)(slash - chosen), chosen);
    snprintf(prmFile, 1024, "%s", slash + 1);
}

void DlgOldvState(int hwnd, int bSymb) { (void)hwnd; (void)bSymb; }
int CheckResource(void) { return 0; }
