/* Stand-in for LaoKey8.dll, the keyboard-mapping engine BrireLor declares. It keeps the
 * program's mode word (the MD_ bits of Declarations.vb), the mapping switch and the hotkey,
 * signals the "UpdateLaoKeyTaskBarIcon" event when the state changes, copies add-in files shipped beside it into the user's Office folders, and refuses every
 * licence key. No keyboard is mapped. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <libgen.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>

static int state, mapping, hotkey, debugging;
static char logfile[4096];

int Initialize(int logging, char **debugFile)
{
    debugging = logging;
    if (debugFile && *debugFile) snprintf(logfile, sizeof logfile, "%s", *debugFile);
    return 1;
}

int EnableMapping(int enable) { mapping = enable != 0; return 1; }
int SetHotkey(int key) { hotkey = key; return 1; }
int GetState(void) { return state; }

/* Signals the named event of the kernel32 stand-in beside this library, as the engine tells the
 * tray icon to update. */
static void SignalUpdate(void)
{
    Dl_info info;
    char dir[4096], path[4200];
    void *lib, *(*open)(int, int, const char *), *h;
    int (*set)(void *);
    if (!dladdr((void *)SignalUpdate, &info) || !info.dli_fname) return;
    snprintf(dir, sizeof dir, "%s", info.dli_fname);
    snprintf(path, sizeof path, "%s/libkernel32.so", dirname(dir));
    if (!(lib = dlopen(path, RTLD_LAZY))) return;
    open = (void *(*)(int, int, const char *))dlsym(lib, "OpenEventA");
    set = (int (*)(void *))dlsym(lib, "SetEvent");
    if (open && set && (h = open(2, 0, "UpdateLaoKeyTaskBarIcon"))) set(h);
}

/* The bits of mask take the values of those bits in value. */
int SetState(int value, int mask)
{
    int old = state;
    state = (state & ~mask) | (value & mask);
    if (state != old) SignalUpdate();
    return state;
}

int EnableDebugging(int enable, char **debugFile)
{
    debugging = enable != 0;
    if (debugFile && *debugFile) snprintf(logfile, sizeof logfile, "%s", *debugFile);
    return 1;
}

void Debug(char **text)
{
    FILE *f;
    if (!debugging || !logfile[0] || !text || !*text) return;
    if ((f = fopen(logfile, "a"))) { fprintf(f, "%s\n", *text); fclose(f); }
}

/* Copies BrireLor<menu>.<ext> from this library's folder into <ApplicationData>/<path>. */
int InstallAddIn(char **ext, char **path, char **menu)
{
    Dl_info info;
    char dir[4096], src[8192], dst[8192], sub[4096], *p, *home, *cfg;
    FILE *in, *out;
    size_t n;
    char buf[8192];

    if (!dladdr((void *)InstallAddIn, &info) || !info.dli_fname) return 0;
    snprintf(dir, sizeof dir, "%s", info.dli_fname);
    snprintf(src, sizeof src, "%s/BrireLor%s.%s", dirname(dir), *menu, *ext);
    if (!(in = fopen(src, "rb"))) return 0;
    cfg = getenv("XDG_CONFIG_HOME");
    home = getenv("HOME");
    snprintf(sub, sizeof sub, "%s", *path);
    for (p = sub; *p; p++) if (*p == '\\') *p = '/';
    if (cfg && *cfg) snprintf(dst, sizeof dst, "%s/%s", cfg, sub);
    else snprintf(dst, sizeof dst, "%s/.config/%s", home ? home : ".", sub);
    for (p = dst + 1; *p; p++) if (*p == '/') { *p = 0; mkdir(dst, 0755); *p = '/'; }
    mkdir(dst, 0755);
    n = strlen(dst);
    snprintf(dst + n, sizeof dst - n, "/BrireLor%s.%s", *menu, *ext);
    if (!(out = fopen(dst, "wb"))) { fclose(in); return 0; }
    while ((n = fread(buf, 1, sizeof buf, in)) > 0) fwrite(buf, 1, n, out);
    fclose(in);
    fclose(out);
    return 1;
}

/* No licence is issued here: every key is refused (INVALID_ACTIVATION_CODE). */
int LicenseFromKey(char **key, int *licence, int *options, int *seat)
{
    *licence = 0; *options = 0; *seat = 0;
    return -1;
}
