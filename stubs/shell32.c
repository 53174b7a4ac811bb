/* Stand-in for shell32.dll's FindExecutable, which common.FindExe calls and this machine lacks.
 * It answers with the opener on PATH (stubs/opener, which hands the file to Debian's xdg-open) and
 * with Windows' codes where there is none: 2 for a missing file (a name in quotes is none), 31 for
 * no association. Built by the build as libshell32.so beside each program; mapped by the dllmap in
 * the .exe.config. */
#include <stdlib.h>
#include <string.h>
#include <unistd.h>

int FindExecutable(const char *file, const char *dir, char *result) {
    char path[4096], *c, *p, *env, *dirs;
    size_t n = strlen(file);
    (void)dir;
    result[0] = 0;
    if (n >= sizeof path) return 2;
    memcpy(path, file, n); path[n] = 0;
    for (c = path; *c; c++) if (*c == '\\') *c = '/';
    if (access(path, F_OK) != 0) return 2;
    env = getenv("PATH");
    dirs = strdup(env ? env : "/usr/bin:/bin");
    for (p = strtok(dirs, ":"); p; p = strtok(NULL, ":")) {
        char exe[4096];
        if (strlen(p) + 8 >= sizeof exe) continue;
        strcpy(exe, p); strcat(exe, "/opener");
        if (access(exe, X_OK) == 0) { strcpy(result, exe); free(dirs); return 42; }
    }
    free(dirs);
    return 31;
}
