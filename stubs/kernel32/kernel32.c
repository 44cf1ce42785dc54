/*
 * Stand-in for the few calls the programs make into Windows' kernel32.dll, which does not exist
 * on Linux. Built into libkernel32.so beside the programs; Mono resolves Lib "kernel32" to it.
 * This is the one file of the suite that cannot be Visual Basic: Declare statements need a
 * native library.
 *   GetPrivateProfileStringA / WritePrivateProfileStringA: one key of one named section of an
 *     INI file (the .ref files). Mono hands strings over as UTF-8.
 *   GetSystemInfo: Windows' SYSTEM_INFO, filled from this machine.
 * A VB "ByVal s As String" is copied back into the caller's variable after the call, and Mono
 * reads as many bytes for it as the string had characters: hand_back leaves each string argument
 * readable that way.
 */
#include <ctype.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/utsname.h>
#include <unistd.h>

/* The programs build paths with backslashes ("dir\Setting.ref"). */
static char *unix_path(const char *file)
{
    char *path = strdup(file), *p;
    for (p = path; *p; p++)
        if (*p == '\\')
            *p = '/';
    return path;
}

static char *read_all(const char *file)
{
    char *path = unix_path(file), *text;
    FILE *f = fopen(path, "rb");
    long n;
    free(path);
    if (!f)
        return NULL;
    fseek(f, 0, SEEK_END);
    n = ftell(f);
    fseek(f, 0, SEEK_SET);
    text = malloc(n + 1);
    n = (long)fread(text, 1, n, f);
    text[n] = 0;
    fclose(f);
    return text;
}

/* Copies the line's trimmed text between from and to into out (size bytes). */
static void trimmed(const char *from, const char *to, char *out, size_t size)
{
    size_t n;
    while (from < to && isspace((unsigned char)*from))
        from++;
    while (to > from && isspace((unsigned char)to[-1]))
        to--;
    n = (size_t)(to - from) < size - 1 ? (size_t)(to - from) : size - 1;
    memcpy(out, from, n);
    out[n] = 0;
}

/*
 * Walks the lines of text. Returns the start of the line holding key in section (or NULL), and
 * sets *section_end to where the section's last key line ends (NULL when there is no section).
 */
static char *find_key(char *text, const char *section, const char *key, char **section_end)
{
    char *line = text, *end, *eq, name[1024];
    int inside = 0;
    *section_end = NULL;
    while (line && *line) {
        end = strchr(line, '\n');
        if (!end)
            end = line + strlen(line);
        trimmed(line, end, name, sizeof name);
        if (name[0] == '[') {
            char *close = strchr(name, ']');
            if (close)
                *close = 0;
            trimmed(name + 1, name + strlen(name), name, sizeof name);
            inside = strcasecmp(name, section) == 0;
            if (inside)
                *section_end = *end ? end + 1 : end;
        } else if (inside && (eq = memchr(line, '=', end - line)) != NULL) {
            trimmed(line, eq, name, sizeof name);
            if (strcasecmp(name, key) == 0)
                return line;
            *section_end = *end ? end + 1 : end;
        } else if (inside && name[0]) {
            *section_end = *end ? end + 1 : end;
        }
        line = *end ? end + 1 : NULL;
    }
    return NULL;
}

/*
 * Rewrites s in place as one byte per UTF-16 character (non-ASCII ones as '?'), so that the
 * bytes Mono reads back decode. The callers never read an argument again after the call.
 */
static void hand_back(char *s)
{
    unsigned char *in = (unsigned char *)s, *out = (unsigned char *)s;
    if (!s)
        return;
    while (*in) {
        if (*in < 0x80) {
            *out++ = *in++;
            continue;
        }
        *out++ = '?';
        if (*in >= 0xF0)
            *out++ = '?'; /* a surrogate pair */
        in++;
        while ((*in & 0xC0) == 0x80)
            in++;
    }
    while (out < in)
        *out++ = 0;
}

/* Number of UTF-8 characters, which is what the caller counts with Left(). */
static int characters(const char *s)
{
    int n = 0;
    for (; *s; s++)
        if (((unsigned char)*s & 0xC0) != 0x80)
            n++;
    return n;
}

int GetPrivateProfileStringA(char *section, char *key, char *deflt, char *buffer, int size,
                             char *file)
{
    char *text, *line, *end, *section_end, value[4096];
    if (!buffer || size <= 0)
        return 0;
    snprintf(value, sizeof value, "%s", deflt ? deflt : "");
    if (section && key && file && (text = read_all(file)) != NULL) {
        if ((line = find_key(text, section, key, &section_end)) != NULL) {
            end = strchr(line, '\n');
            if (!end)
                end = line + strlen(line);
            trimmed(strchr(line, '=') + 1, end, value, sizeof value);
        }
        free(text);
    }
    snprintf(buffer, size, "%s", value);
    hand_back(section);
    hand_back(key);
    hand_back(deflt);
    hand_back(file);
    return characters(buffer);
}

static int write_key(const char *section, const char *key, const char *value, const char *file)
{
    char *text, *line, *end, *section_end, *path;
    FILE *f;
    if (!section || !key || !value || !file)
        return 0;
    text = read_all(file);
    if (!text)
        text = strdup("");
    path = unix_path(file);
    f = fopen(path, "wb");
    free(path);
    if (!f) {
        free(text);
        return 0;
    }
    line = find_key(text, section, key, &section_end);
    if (line) {
        /* Replace the key's line. */
        end = strchr(line, '\n');
        fwrite(text, 1, line - text, f);
        fprintf(f, "%s=%s\n", key, value);
        if (end)
            fputs(end + 1, f);
    } else if (section_end) {
        /* Add the key at the end of its section. */
        fwrite(text, 1, section_end - text, f);
        if (section_end > text && section_end[-1] != '\n')
            fputc('\n', f);
        fprintf(f, "%s=%s\n", key, value);
        fputs(section_end, f);
    } else {
        /* Add the section at the end of the file. */
        fputs(text, f);
        if (*text && text[strlen(text) - 1] != '\n')
            fputc('\n', f);
        fprintf(f, "[%s]\n%s=%s\n", section, key, value);
    }
    free(text);
    return fclose(f) == 0;
}

int WritePrivateProfileStringA(char *section, char *key, char *value, char *file)
{
    int done = write_key(section, key, value, file);
    hand_back(section);
    hand_back(key);
    hand_back(value);
    hand_back(file);
    return done;
}

/* Windows' SYSTEM_INFO: its first four bytes are dwOemId or, in a union with it, two WORDs. */
typedef struct {
    union {
        unsigned int dwOemId;
        struct {
            unsigned short wProcessorArchitecture;
            unsigned short wReserved;
        };
    };
    unsigned int dwPageSize;
    void *lpMinimumApplicationAddress;
    void *lpMaximumApplicationAddress;
    uintptr_t dwActiveProcessorMask;
    unsigned int dwNumberOfProcessors;
    unsigned int dwProcessorType;
    unsigned int dwAllocationGranularity;
    unsigned short wProcessorLevel;
    unsigned short wProcessorRevision;
} SYSTEM_INFO;

void GetSystemInfo(SYSTEM_INFO *info)
{
    struct utsname name;
    long cpus = sysconf(_SC_NPROCESSORS_ONLN);
    memset(info, 0, sizeof *info);
    info->dwPageSize = (unsigned int)sysconf(_SC_PAGESIZE);
    info->dwNumberOfProcessors = (unsigned int)cpus;
    info->dwActiveProcessorMask = cpus >= (long)(8 * sizeof(uintptr_t)) ? ~(uintptr_t)0 : ((uintptr_t)1 << cpus) - 1;
    if (uname(&name) == 0) {
        /* Windows' PROCESSOR_ARCHITECTURE_* and PROCESSOR_* codes. */
        if (strcmp(name.machine, "x86_64") == 0) {
            info->wProcessorArchitecture = 9;
            info->dwProcessorType = 8664;
        } else if (name.machine[0] == 'i' && strcmp(name.machine + 2, "86") == 0) {
            info->wProcessorArchitecture = 0;
            info->dwProcessorType = 586;
        } else if (strcmp(name.machine, "aarch64") == 0) {
            info->wProcessorArchitecture = 12;
        } else if (strncmp(name.machine, "arm", 3) == 0) {
            info->wProcessorArchitecture = 5;
        }
    }
}
