/* Stand-in for the Windows DLL functions (kernel32, user32, shell32) that the parts call.
 * Built into libmdwin32.so; dllmap.config points the DLL names at it. Only the functions the parts
 * call, written from their callers. Mono passes Ansi strings as UTF-8, so files are read and written
 * as the bytes given. Paths: "\" is turned into "/" and a leading drive "X:" is dropped (as MONO_IOMAP).
 * - Profile (INI) functions work for real, with Windows' rules.
 * - FindWindow(A) answers for the host's window classes only while the host stand-in program runs
 *   (its pid in $MDRAF_PIDFILE, default /tmp/MDrafSpr64.pid); all other window functions find no window.
 * - GlobalFindAtomA finds no atom (the atoms gate licence checks).
 * - CreateProcessA / ShellExecuteA start the named program (an .exe through mono).
 * Note: a Declare's ByVal String given Nothing/vbNullString throws NullReferenceException in Mono's
 * marshalling before it gets here; such a parameter needs <MarshalAs(UnmanagedType.LPStr)>. */
#include <ctype.h>
#include <errno.h>
#include <fcntl.h>
#include <limits.h>
#include <signal.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/statvfs.h>
#include <sys/stat.h>
#include <sys/wait.h>
#include <time.h>
#include <unistd.h>

static char *map_path(const char *p)
{
    char *s, *q;
    if (!p) return NULL;
    if (isalpha((unsigned char)p[0]) && p[1] == ':') p += 2;
    s = strdup(p);
    for (q = s; *q; q++) if (*q == '\\') *q = '/';
    return s;
}

/* Mono passes a Declare's ByVal String as a UTF-8 copy and afterwards makes the caller's string anew
 * from the copy's first Length bytes: a non-ASCII string, longer in bytes, would be cut inside a
 * character and throw. An input copy is therefore ended at the last whole character within that
 * length and padded with NULs up to it (the caller's string then holds that first part). */
static void settle(const char *cs)
{
    char *s = (char *)cs;
    size_t n, chars = 0, i;
    if (!s) return;
    n = strlen(s);
    for (i = 0; i < n; i++)
        if (((unsigned char)s[i] & 0xC0) != 0x80) chars += (unsigned char)s[i] >= 0xF0 ? 2 : 1;
    if (chars >= n) return;
    for (i = chars; i > 0 && ((unsigned char)s[i] & 0xC0) == 0x80; i--) ;
    memset(s + i, 0, chars - i + 1);
}
#define SETTLE(...) do { const char *in_[] = { __VA_ARGS__ }; \
    for (size_t k_ = 0; k_ < sizeof in_ / sizeof *in_; k_++) settle(in_[k_]); } while (0)

/* ---- profile (INI) files ---- */

static char *read_file(const char *path, size_t *len)
{
    FILE *f = fopen(path, "rb");
    char *buf = NULL;
    long n;
    *len = 0;
    if (!f) return NULL;
    fseek(f, 0, SEEK_END); n = ftell(f); fseek(f, 0, SEEK_SET);
    buf = malloc(n + 1);
    *len = fread(buf, 1, n, f);
    buf[*len] = 0;
    fclose(f);
    return buf;
}

/* Trimmed [b, e) of a piece of text. */
static void trim(const char **b, const char **e)
{
    while (*b < *e && isspace((unsigned char)**b)) (*b)++;
    while (*e > *b && isspace((unsigned char)(*e)[-1])) (*e)--;
}

static int same(const char *b, const char *e, const char *name)
{
    size_t n = strlen(name);
    return (size_t)(e - b) == n && strncasecmp(b, name, n) == 0;
}

/* Walks the lines of text. For each line gives its span [ls, le) (without end of line), the start of
 * the next line, and whether it is a section header (name in [nb, ne)) or a key line (key [nb, ne),
 * value [vb, ve) trimmed). Returns 0 at the end. */
struct line { const char *ls, *le, *next, *nb, *ne, *vb, *ve; int section, key; };

static int next_line(const char *p, const char *end, struct line *l)
{
    const char *b, *e, *eq;
    if (p >= end) return 0;
    l->ls = p;
    while (p < end && *p != '\n' && *p != '\r') p++;
    l->le = p;
    if (p < end && *p == '\r') p++;
    if (p < end && *p == '\n') p++;
    l->next = p;
    l->section = l->key = 0;
    b = l->ls; e = l->le; trim(&b, &e);
    if (b < e && *b == '[') {
        const char *c = memchr(b, ']', e - b);
        l->nb = b + 1; l->ne = c ? c : e; trim(&l->nb, &l->ne);
        l->section = 1;
    } else if (b < e && (eq = memchr(b, '=', e - b)) != NULL) {
        l->nb = b; l->ne = eq; trim(&l->nb, &l->ne);
        l->vb = eq + 1; l->ve = e; trim(&l->vb, &l->ve);
        l->key = 1;
    }
    return 1;
}

/* Finds key in section; gives the line of the key (found) and the end of the section's last non-blank
 * line (where a new key goes). Returns 0 no section, 1 section only, 2 section and key. */
static int find_entry(const char *text, size_t len, const char *app, const char *key,
                      struct line *found, const char **sec_end, const char **sec_start)
{
    const char *p = text, *end = text + len;
    struct line l;
    int in = 0, state = 0;
    while (next_line(p, end, &l)) {
        p = l.next;
        if (l.section) {
            if (in) return state;
            in = same(l.nb, l.ne, app);
            if (in) { state = 1; *sec_start = l.ls; *sec_end = l.next; }
            continue;
        }
        if (!in) continue;
        if (l.ls != l.le) *sec_end = l.next;
        if (key && l.key && same(l.nb, l.ne, key)) { *found = l; return 2; }
    }
    return state;
}

static int copy_out(char *buf, int size, const char *b, const char *e)
{
    size_t n = e - b;
    if (!buf || size <= 0) return 0;
    if (n > (size_t)size - 1) {
        n = size - 1;
        while (n > 0 && ((unsigned char)b[n] & 0xC0) == 0x80) n--;  /* keep whole UTF-8 characters */
    }
    memcpy(buf, b, n);
    buf[n] = 0;
    /* the rest of a longer earlier value's last character would make the caller's string invalid */
    for (size_t i = n + 1; i < (size_t)size && ((unsigned char)buf[i] & 0xC0) == 0x80; i++) buf[i] = 0;
    return (int)n;
}

static int get_string(const char *app, const char *key, const char *def, char *buf, int size,
                      const char *file)
{
    char *path = map_path(file), *text;
    size_t len;
    const char *b, *e, *se = NULL, *ss = NULL;
    struct line l;
    int n = -1;
    text = path ? read_file(path, &len) : NULL;
    free(path);
    if (text && app && key && find_entry(text, len, app, key, &l, &se, &ss) == 2) {
        b = l.vb; e = l.ve;
        if (e - b >= 2 && (*b == '"' || *b == '\'') && e[-1] == *b) { b++; e--; }
        n = copy_out(buf, size, b, e);
    }
    free(text);
    if (n < 0) {
        if (!def) def = "";
        b = def; e = def + strlen(def);
        while (e > b && e[-1] == ' ') e--;
        n = copy_out(buf, size, b, e);
    }
    return n;
}

/* Returns the count of bytes copied, as the ANSI call does: a multibyte character counts more than one. */
int GetPrivateProfileStringA(const char *app, const char *key, const char *def, char *buf, int size,
                             const char *file)
{
    int n = get_string(app, key, def, buf, size, file);
    SETTLE(app, key, def, file);
    return n;
}

int GetPrivateProfileIntA(const char *app, const char *key, int def, const char *file)
{
    char buf[64];
    int r = get_string(app, key, "", buf, sizeof buf, file) ? (int)strtol(buf, NULL, 10) : def;
    SETTLE(app, key, file);
    return r;
}

static int write_string(const char *app, const char *key, const char *val, const char *file)
{
    char *path = map_path(file), *text;
    size_t len;
    const char *se = NULL, *ss = NULL, *cut_b, *cut_e;
    struct line l;
    int st, ok;
    FILE *f;
    if (!app || !path) { free(path); return 0; }
    text = read_file(path, &len);
    if (!text) { text = strdup(""); len = 0; }
    st = find_entry(text, len, app, key, &l, &se, &ss);
    f = fopen(path, "wb");
    free(path);
    if (!f) { free(text); return 0; }
    if (st == 0) {                                    /* new section at the end */
        fwrite(text, 1, len, f);
        if (len && text[len - 1] != '\n') fputs("\r\n", f);
        if (key && val) fprintf(f, "[%s]\r\n%s=%s\r\n", app, key, val);
    } else {
        if (!key) { cut_b = ss; cut_e = se; }           /* delete the section */
        else if (st == 2) { cut_b = l.ls; cut_e = val ? l.le : l.next; }   /* replace or delete the key */
        else { cut_b = cut_e = se; }                  /* new key after the section's last line */
        fwrite(text, 1, cut_b - text, f);
        if (key && val) {
            if (st == 1 && cut_b > text && cut_b[-1] != '\n') fputs("\r\n", f);
            fprintf(f, st == 2 ? "%s=%s" : "%s=%s\r\n", key, val);
        }
        fwrite(cut_e, 1, text + len - cut_e, f);
    }
    ok = fclose(f) == 0;
    free(text);
    return ok;
}

int WritePrivateProfileStringA(const char *app, const char *key, const char *val, const char *file)
{
    int r = write_string(app, key, val, file);
    SETTLE(app, key, val, file);
    return r;
}

/* 008 declares it with CharSet Auto, which Mono marshals as Ansi (UTF-8) too. */
int WritePrivateProfileString(const char *app, const char *key, const char *val, const char *file)
{
    return WritePrivateProfileStringA(app, key, val, file);
}

/* ---- disks, version, atoms ---- */

int GetDiskFreeSpaceA(const char *root, int *sectorsPerCluster, int *bytesPerSector, int *freeClusters,
                      int *totalClusters)
{
    char *path = map_path(root ? root : ".");
    struct statvfs v;
    int r = statvfs(*path ? path : ".", &v) == 0;
    free(path);
    SETTLE(root);
    if (!r) return 0;
    *bytesPerSector = 512;
    *sectorsPerCluster = v.f_frsize >= 512 ? (int)(v.f_frsize / 512) : 1;
    *freeClusters = v.f_bavail > INT_MAX ? INT_MAX : (int)v.f_bavail;
    *totalClusters = v.f_blocks > INT_MAX ? INT_MAX : (int)v.f_blocks;
    return 1;
}

/* DRIVE_NO_ROOT_DIR (1) when the path does not exist, else DRIVE_FIXED (3). */
int GetDriveTypeA(const char *root)
{
    char *path = map_path(root ? root : ".");
    struct stat st;
    int r = stat(*path ? path : "/", &st) == 0;
    free(path);
    SETTLE(root);
    return r ? 3 : 1;
}

/* Windows 6.2, build 9200 (what Windows 8 and later report to a program without a manifest). */
int GetVersion(void) { return 0x23F00206; }

short GlobalFindAtomA(const char *name) { SETTLE(name); return 0; }

/* ---- windows: only the host's main window can be found, while the host stand-in runs ---- */

static int host_pid(void)
{
    const char *pf = getenv("MDRAF_PIDFILE");
    char buf[4096];
    FILE *f = fopen(pf && *pf ? pf : "/tmp/MDrafSpr64.pid", "r");
    int pid = 0, fd;
    ssize_t n;
    if (!f) return 0;
    if (fscanf(f, "%d", &pid) != 1) pid = 0;
    fclose(f);
    if (pid <= 0) return 0;
    snprintf(buf, sizeof buf, "/proc/%d/cmdline", pid);       /* alive, and the host stand-in */
    fd = open(buf, O_RDONLY);
    if (fd < 0) return 0;
    n = read(fd, buf, sizeof buf - 1);
    close(fd);
    if (n <= 0) return 0;
    for (ssize_t i = 0; i < n; i++) if (!buf[i]) buf[i] = ' ';
    buf[n] = 0;
    return strstr(buf, "MDrafSpr64") ? pid : 0;
}

int FindWindowA(const char *cls, const char *title)
{
    int r = cls && (!strcasecmp(cls, "MDSpt04MainClass") || !strcasecmp(cls, "MDSpt04MainClassOLE"))
            ? host_pid() : 0;
    SETTLE(cls, title);
    return r;
}

int FindWindowExA(int parent, int after, const char *cls, const char *title)
{ (void)parent; (void)after; SETTLE(cls, title); return 0; }
int GetForegroundWindow(void) { return 0; }
int GetWindow(int hwnd, int cmd) { (void)hwnd; (void)cmd; return 0; }
int GetWindowTextA(int hwnd, char *buf, int n) { (void)hwnd; if (buf && n > 0) buf[0] = 0; return 0; }
int GetWindowRect(int hwnd, void *rect) { (void)hwnd; (void)rect; return 0; }
int IsIconic(int hwnd) { (void)hwnd; return 0; }
int ShowWindow(int hwnd, int cmd) { (void)hwnd; (void)cmd; return 0; }
int SetForegroundWindow(int hwnd) { (void)hwnd; return 0; }
int SetWindowLongA(int hwnd, int index, int value) { (void)hwnd; (void)index; (void)value; return 0; }
int SetWindowPos(int hwnd, int after, int x, int y, int cx, int cy, int flags)
{ (void)hwnd; (void)after; (void)x; (void)y; (void)cx; (void)cy; (void)flags; return 0; }

/* ---- starting programs ---- */

/* Splits a Windows command line into argv (quotes group, \" is a quote, 2n backslashes before a
 * quote are n). */
static int split_cmdline(const char *s, char **argv, int max)
{
    int argc = 0;
    while (s && *s && argc < max - 1) {
        char *a, *o;
        int q = 0;
        while (*s == ' ' || *s == '\t') s++;
        if (!*s) break;
        a = o = malloc(strlen(s) + 1);
        while (*s && (q || (*s != ' ' && *s != '\t'))) {
            int bs = 0;
            while (*s == '\\') { bs++; s++; }
            if (*s == '"') {
                for (int i = 0; i < bs / 2; i++) *o++ = '\\';
                if (bs % 2) *o++ = '"'; else q = !q;
                s++;
            } else {
                for (int i = 0; i < bs; i++) *o++ = '\\';
                if (*s && (q || (*s != ' ' && *s != '\t'))) *o++ = *s++;
            }
        }
        *o = 0;
        argv[argc++] = a;
    }
    argv[argc] = NULL;
    return argc;
}

/* Starts prog with the arguments of args (a Windows command line; without prog, its first word is
 * the program). An .exe runs through mono. Returns the pid, or 0 when it could not be started. */
static int start(const char *prog, const char *args, const char *dir, int detach)
{
    char *argv[130], **run;
    int pid = 0, fds[2], err = 0;
    size_t n;
    argv[0] = "mono";
    if (prog) { argv[1] = map_path(prog); split_cmdline(args, argv + 2, 128); }
    else if (split_cmdline(args, argv + 1, 129) == 0) return 0;
    else { char *m = map_path(argv[1]); free(argv[1]); argv[1] = m; }
    n = strlen(argv[1]);
    run = (n > 4 && !strcasecmp(argv[1] + n - 4, ".exe")) ? argv : argv + 1;
    if ((run == argv && access(argv[1], F_OK) != 0) || pipe(fds) != 0) goto done;   /* mono itself would start */
    fcntl(fds[1], F_SETFD, FD_CLOEXEC);
    pid = fork();
    if (pid == 0) {
        char *d = map_path(dir);
        close(fds[0]);
        if (detach) setsid();
        if (!(d && *d && chdir(d) != 0)) execvp(run[0], run);
        err = errno;
        (void)!write(fds[1], &err, sizeof err);
        _exit(127);
    }
    close(fds[1]);
    if (pid > 0 && read(fds[0], &err, sizeof err) == sizeof err) { waitpid(pid, NULL, 0); pid = 0; }
    close(fds[0]);
done:
    for (char **a = argv + 1; *a; a++) free(*a);
    return pid < 0 ? 0 : pid;
}

struct process_information { int hProcess, hThread, dwProcessId, dwThreadId; };

int CreateProcessA(const char *app, const char *cmdline, int pa, int ta, int inherit, int flags, int *env,
                   const char *dir, void *startup, struct process_information *pi)
{
    int pid;
    (void)pa; (void)ta; (void)inherit; (void)flags; (void)env; (void)startup;
    pid = start(NULL, cmdline && *cmdline ? cmdline : app, dir, 0);  /* its first word names the program */
    SETTLE(app, cmdline, dir);
    if (!pid) return 0;
    if (pi) pi->hProcess = pi->hThread = pi->dwProcessId = pi->dwThreadId = pid;
    return 1;
}

/* WAIT_OBJECT_0 (0) when the process has ended, WAIT_TIMEOUT (0x102) when ms (-1: no limit) ran out. */
int WaitForSingleObject(int h, int ms)
{
    struct timespec t = { 0, 20 * 1000000 };
    for (long waited = 0; ms == -1 || waited <= (unsigned)ms; waited += 20) {
        int r = waitpid(h, NULL, WNOHANG);
        if (r == h || (r < 0 && kill(h, 0) != 0)) return 0;
        nanosleep(&t, NULL);
    }
    return 0x102;
}

int CloseHandle(int h) { (void)h; return 1; }

/* Above 32 on success; 2 (file not found) when the program could not be started. */
int ShellExecuteA(int hwnd, const char *op, const char *file, const char *params, const char *dir, int show)
{
    int r = start(file, params, dir, 1) ? 42 : 2;
    (void)hwnd; (void)show;
    SETTLE(op, file, params, dir);
    return r;
}
