/*
 * Stand-in for the Windows functions that VirtualRemoteToolAssist calls through P/Invoke, for
 * running under Mono off Windows: App.config maps kernel32.dll, kernel32 and user32.dll here.
 * Only the functions called, doing their work with Windows' rules:
 *   - INI files (IniFileAccess): GetPrivateProfileString, GetPrivateProfileInt,
 *     GetPrivateProfileSection, WritePrivateProfileString. Section and key names match without
 *     regard to case, values are trimmed (and one pair of quotes dropped), lines starting with ';'
 *     are comments, '\' separates folders; a missing file, section or key gives the default.
 *   - Monitors (EnumMonitors) from the X display the program runs on: its Xinerama screens, else
 *     the whole screen; the first is the primary. MonitorFromRect, MonitorFromWindow (for no
 *     window), GetMonitorInfoA (the monitor's rectangle).
 *   - LoadLibrary, GetProcAddress, FreeLibrary (LateBinding) over dlopen, dlsym and dlclose. The
 *     file is looked for in the program's folder, where this library lies.
 * Strings arrive as UTF-8; lengths count bytes.
 */
#define _GNU_SOURCE
#include <ctype.h>
#include <dlfcn.h>
#include <libgen.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <X11/Xlib.h>
#include <X11/extensions/Xinerama.h>

/* ---------------------------------------------------------------- INI files */

static char *unix_path(const char *path)
{
    char *p = strdup(path), *c;

    for (c = p; *c; c++)
        if (*c == '\\')
            *c = '/';
    return p;
}

/* The whole file, NUL-terminated, or NULL when it cannot be read. */
static char *read_file(const char *file)
{
    char *path = unix_path(file), *text;
    FILE *f = fopen(path, "rb");
    long n;

    free(path);
    if (!f)
        return NULL;
    fseek(f, 0, SEEK_END);
    n = ftell(f);
    rewind(f);
    text = malloc(n + 1);
    n = (long)fread(text, 1, n, f);
    text[n] = 0;
    fclose(f);
    return text;
}

/* Skips a UTF-8 byte order mark. */
static char *body(char *text)
{
    return strncmp(text, "\xEF\xBB\xBF", 3) == 0 ? text + 3 : text;
}

static void trim(const char **s, const char **e)
{
    while (*s < *e && isspace((unsigned char)**s))
        (*s)++;
    while (*e > *s && isspace((unsigned char)(*e)[-1]))
        (*e)--;
}

static int same_name(const char *s, const char *e, const char *name)
{
    size_t n = strlen(name);

    return (size_t)(e - s) == n && strncasecmp(s, name, n) == 0;
}

enum { LINE_OTHER, LINE_SECTION, LINE_ENTRY };

/* One line of the file: [start, end) without its line break; next is the following line. For a
 * section, [name, name_end) is its name; for an entry, its key, and [value, value_end) its value
 * (value is NULL for a line without '='). */
struct ini_line {
    const char *start, *end, *next;
    int kind;
    const char *name, *name_end, *value, *value_end;
};

static int next_line(const char **p, struct ini_line *l)
{
    const char *s, *e, *eq, *nl;

    if (!**p)
        return 0;
    nl = strchr(*p, '\n');
    l->start = *p;
    l->next = nl ? nl + 1 : *p + strlen(*p);
    l->end = nl ? nl : l->next;
    if (l->end > l->start && l->end[-1] == '\r')
        l->end--;
    *p = l->next;

    s = l->start;
    e = l->end;
    trim(&s, &e);
    l->kind = LINE_OTHER;
    if (s == e || *s == ';')
        return 1;
    if (*s == '[') {
        l->kind = LINE_SECTION;
        l->name = s + 1;
        l->name_end = memchr(s, ']', e - s);
        if (!l->name_end)
            l->name_end = e;
        trim(&l->name, &l->name_end);
        return 1;
    }
    l->kind = LINE_ENTRY;
    eq = memchr(s, '=', e - s);
    l->name = s;
    l->name_end = eq ? eq : e;
    trim(&l->name, &l->name_end);
    l->value = l->value_end = NULL;
    if (eq) {
        l->value = eq + 1;
        l->value_end = e;
        trim(&l->value, &l->value_end);
        if (l->value_end - l->value >= 2 && (*l->value == '"' || *l->value == '\'') &&
            l->value_end[-1] == *l->value) {
            l->value++;
            l->value_end--;
        }
    }
    return 1;
}

/* Copies [s, s + n) into out as a string that fits size; returns the bytes copied. */
static int copy_out(char *out, int size, const char *s, size_t n)
{
    if (size <= 0)
        return 0;
    if (n > (size_t)size - 1)
        n = size - 1;
    memcpy(out, s, n);
    out[n] = 0;
    return (int)n;
}

int GetPrivateProfileString(const char *app, const char *key, const char *def, char *out, int size,
                            const char *file)
{
    char *text = read_file(file);
    const char *p;
    struct ini_line l;
    int in_section = 0, n;

    if (text) {
        for (p = body(text); next_line(&p, &l);) {
            if (l.kind == LINE_SECTION)
                in_section = same_name(l.name, l.name_end, app);
            else if (in_section && l.kind == LINE_ENTRY && l.value && same_name(l.name, l.name_end, key)) {
                n = copy_out(out, size, l.value, l.value_end - l.value);
                free(text);
                return n;
            }
        }
        free(text);
    }
    if (!def)
        def = "";
    return copy_out(out, size, def, strlen(def));
}

int GetPrivateProfileInt(const char *app, const char *key, int def, const char *file)
{
    char buf[64];

    /* A missing key or an empty value gives the default; text without digits gives 0. */
    if (GetPrivateProfileString(app, key, "", buf, sizeof buf, file) == 0)
        return def;
    return (int)strtol(buf, NULL, 10);
}

/* Fills out with the section's entries as "key=value\0...\0\0" and returns its length without the
 * last NUL; a buffer too small gets what fits, and size - 2 is returned. */
int GetPrivateProfileSection(const char *app, char *out, int size, const char *file)
{
    char *text = read_file(file);
    const char *p;
    struct ini_line l;
    int in_section = 0, pos = 0;
    size_t n;

    if (size < 2)
        return 0;
    out[0] = out[1] = 0;
    if (!text)
        return 0;
    for (p = body(text); next_line(&p, &l);) {
        if (l.kind == LINE_SECTION)
            in_section = same_name(l.name, l.name_end, app);
        else if (in_section && l.kind == LINE_ENTRY) {
            n = (l.name_end - l.name) + (l.value ? 1 + (l.value_end - l.value) : 0);
            if (pos + n + 2 > (size_t)size) {
                out[size - 2] = out[size - 1] = 0;
                free(text);
                return size - 2;
            }
            memcpy(out + pos, l.name, l.name_end - l.name);
            if (l.value) {
                out[pos + (l.name_end - l.name)] = '=';
                memcpy(out + pos + (l.name_end - l.name) + 1, l.value, l.value_end - l.value);
            }
            pos += n;
            out[pos++] = 0;
        }
    }
    out[pos] = 0;
    free(text);
    return pos;
}

/* Sets key in section app to value, creating the file, the section or the key; a missing folder
 * is not created, and the call then fails with 0. */
int WritePrivateProfileString(const char *app, const char *key, const char *value, const char *file)
{
    char *text, *path;
    const char *p, *start, *insert = NULL, *cut = NULL, *cut_end = NULL;
    struct ini_line l;
    int in_section = 0, found_section, ok;
    FILE *f;

    text = read_file(file);
    if (!text)
        text = strdup("");
    start = body(text);
    for (p = start; next_line(&p, &l);) {
        if (l.kind == LINE_SECTION) {
            in_section = same_name(l.name, l.name_end, app);
            if (in_section && !insert)
                insert = l.next;
        } else if (in_section && l.kind == LINE_ENTRY) {
            if (same_name(l.name, l.name_end, key)) {
                cut = l.start;
                cut_end = l.end;
                break;
            }
            insert = l.next;
        }
    }

    path = unix_path(file);
    f = fopen(path, "wb");
    free(path);
    ok = f != NULL;
    if (f) {
        if (cut) {
            fwrite(text, 1, cut - text, f);
            fprintf(f, "%s=%s", key, value);
            fputs(cut_end, f);
        } else {
            /* after the section's last entry, or a new section at the end */
            found_section = insert != NULL;
            if (!found_section)
                insert = text + strlen(text);
            fwrite(text, 1, insert - text, f);
            if (insert > start && insert[-1] != '\n')
                fputs("\r\n", f);
            if (!found_section)
                fprintf(f, "[%s]\r\n", app);
            fprintf(f, "%s=%s\r\n", key, value);
            fputs(insert, f);
        }
        ok = fclose(f) == 0;
    }
    free(text);
    return ok;
}

/* ---------------------------------------------------------------- monitors */

#define MONITOR_DEFAULTTONULL 0
#define MAX_MONITORS 16

typedef struct { int left, top, right, bottom; } RECT;

typedef struct {
    int cbSize;
    RECT rcMonitor; /* the part that the program reads */
} MONITORINFOEXA;

static Display *display;

/* The display's monitors; a monitor's handle is its index + 1. */
static int get_monitors(RECT *mon)
{
    XineramaScreenInfo *screens;
    int i, n = 0;

    if (!display)
        display = XOpenDisplay(NULL);
    if (!display)
        return 0;
    if (XineramaIsActive(display)) {
        screens = XineramaQueryScreens(display, &n);
        if (n > MAX_MONITORS)
            n = MAX_MONITORS;
        for (i = 0; i < n; i++) {
            mon[i].left = screens[i].x_org;
            mon[i].top = screens[i].y_org;
            mon[i].right = screens[i].x_org + screens[i].width;
            mon[i].bottom = screens[i].y_org + screens[i].height;
        }
        if (screens)
            XFree(screens);
    }
    if (n <= 0) {
        mon[0].left = mon[0].top = 0;
        mon[0].right = DisplayWidth(display, DefaultScreen(display));
        mon[0].bottom = DisplayHeight(display, DefaultScreen(display));
        n = 1;
    }
    return n;
}

/* The monitor that the rectangle overlaps most, 0 for none (MONITOR_DEFAULTTONULL, the flags the
 * program passes). */
int MonitorFromRect(const RECT *r, int flags)
{
    RECT mon[MAX_MONITORS];
    int i, n = get_monitors(mon), best = 0;
    long area, best_area = 0, w, h;

    (void)flags;
    for (i = 0; i < n; i++) {
        w = (r->right < mon[i].right ? r->right : mon[i].right) - (r->left > mon[i].left ? r->left : mon[i].left);
        h = (r->bottom < mon[i].bottom ? r->bottom : mon[i].bottom) - (r->top > mon[i].top ? r->top : mon[i].top);
        area = w > 0 && h > 0 ? w * h : 0;
        if (area > best_area) {
            best_area = area;
            best = i + 1;
        }
    }
    return best;
}

/* The program passes no window (0), which lies on no monitor: flags decide, the primary or none. */
int MonitorFromWindow(int hwnd, int flags)
{
    RECT mon[MAX_MONITORS];

    (void)hwnd;
    return flags == MONITOR_DEFAULTTONULL || !get_monitors(mon) ? 0 : 1;
}

int GetMonitorInfoA(int hmonitor, MONITORINFOEXA *mi)
{
    RECT mon[MAX_MONITORS];

    get_monitors(mon);
    mi->rcMonitor = mon[hmonitor - 1];
    return 1;
}

/* ---------------------------------------------------------------- libraries */

/* file: a bare file name, as the program passes it */
void *LoadLibrary(const char *file)
{
    char *path, *self;
    void *lib;
    Dl_info info;

    dladdr((void *)LoadLibrary, &info);
    self = strdup(info.dli_fname);
    path = malloc(strlen(self) + strlen(file) + 2);
    sprintf(path, "%s/%s", dirname(self), file);
    lib = dlopen(path, RTLD_NOW);
    if (!lib)
        fprintf(stderr, "LoadLibrary: %s\n", dlerror());
    free(path);
    free(self);
    return lib;
}

void *GetProcAddress(void *module, const char *name)
{
    return dlsym(module, name);
}

int FreeLibrary(void *module)
{
    dlclose(module);
    return 1;
}
