/* Stand-in for kernel32.dll's OpenProcess, CloseHandle and QueryFullProcessImageName (VoiceMacro's
 * NativeMethods, for GetProcessName): processes are read from /proc. A process handle is a slot of a
 * small table holding the process id; a Mono process is named after the .exe it runs. */
#include "win32stub.h"
#include <pthread.h>
#include <stdio.h>
#include <string.h>
#include <strings.h>
#include <unistd.h>

static uint32_t procs[64];
static pthread_mutex_t procs_lock = PTHREAD_MUTEX_INITIALIZER;

static int image(uint32_t pid, char *out, size_t size) /* the executable's path, 0 if unreadable */
{
    char path[64], args[4096], cwd[2048];
    ssize_t n = 0;
    snprintf(path, sizeof path, "/proc/%u/exe", pid);
    if ((n = readlink(path, out, size - 1)) <= 0) return 0;
    out[n] = 0;
    const char *base = strrchr(out, '/') ? strrchr(out, '/') + 1 : out;
    if (strncmp(base, "mono", 4) != 0) return 1;
    snprintf(path, sizeof path, "/proc/%u/cmdline", pid);
    FILE *f = fopen(path, "rb");
    if (!f) return 1;
    n = (ssize_t)fread(args, 1, sizeof args - 1, f);
    fclose(f);
    args[n > 0 ? n : 0] = 0;
    for (char *a = args; a < args + n; a += strlen(a) + 1) {
        size_t len = strlen(a);
        if (len > 4 && strcasecmp(a + len - 4, ".exe") == 0) {
            cwd[0] = 0;
            if (a[0] != '/') {
                snprintf(path, sizeof path, "/proc/%u/cwd", pid);
                ssize_t c = readlink(path, cwd, sizeof cwd - 2);
                cwd[c > 0 ? c : 0] = 0;
                if (c > 0) strcat(cwd, "/");
            }
            snprintf(out, size, "%s%s", cwd, a);
            break;
        }
    }
    return 1;
}

EXPORT HANDLE OpenProcess(uint32_t access, WINBOOL inherit, uint32_t pid)
{
    char exe[4096];
    HANDLE h = NULL;
    (void)access; (void)inherit;
    if (!pid || !image(pid, exe, sizeof exe)) return NULL; /* no such process, or access denied */
    pthread_mutex_lock(&procs_lock);
    for (int i = 0; i < 64 && !h; i++)
        if (!procs[i]) { procs[i] = pid; h = (HANDLE)(uintptr_t)((i + 1) * 4); }
    pthread_mutex_unlock(&procs_lock);
    return h;
}

static uint32_t handle_pid(HANDLE h, int close)
{
    uintptr_t i = (uintptr_t)h / 4 - 1;
    uint32_t pid = 0;
    if ((uintptr_t)h % 4 || i >= 64) return 0;
    pthread_mutex_lock(&procs_lock);
    pid = procs[i];
    if (close) procs[i] = 0;
    pthread_mutex_unlock(&procs_lock);
    return pid;
}

EXPORT WINBOOL CloseHandle(HANDLE h) { return handle_pid(h, 1) != 0; }

EXPORT WINBOOL QueryFullProcessImageNameW(HANDLE h, uint32_t flags, WCHAR *buf, uint32_t *size)
{
    char exe[4096];
    WCHAR w[4096];
    uint32_t pid = handle_pid(h, 0);
    int n;
    (void)flags;
    if (!pid || !image(pid, exe, sizeof exe) || (n = utf8_to_utf16(exe, w, 4096)) >= (int)*size) {
        *size = 0;
        return 0;
    }
    memcpy(buf, w, (n + 1) * sizeof(WCHAR));
    *size = (uint32_t)n;
    return 1;
}
