/* Stand-in for coredll, the Windows CE system library of the phone, which these machines lack.
 * Only the entry points the programs' jobs reach. Strings arrive as UTF-8 (Declare without Unicode). */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>
#include <sys/wait.h>

/* German (&H407) when LANG starts with "de", English (&H409) otherwise. */
int GetUserDefaultLangID(void)
{
    const char *lang = getenv("LANG");
    return (lang && strncmp(lang, "de", 2) == 0) ? 0x407 : 0x409;
}

/* There is no power state to set here: reports success. */
int SetSystemPowerState(char *state, int flags, int options)
{
    return 0;
}

/* Starts the named file when it exists (an .exe with mono) and returns nonzero; otherwise tells on
 * standard error what the phone was asked to start and returns 0. */
int CreateProcessW(const char *app, const char *cmd, int a3, int a4, int a5, int a6, int a7, int a8, int a9, int a10)
{
    char path[4096];
    snprintf(path, sizeof path, "%s", app ? app : "");
    for (char *p = path; *p; p++)
        if (*p == '\\') *p = '/';
    const char *args = (cmd && *cmd) ? cmd : NULL;
    if (access(path, F_OK) != 0) {
        fprintf(stderr, "CreateProcess: %s %s\n", app ? app : "", args ? args : "");
        return 0;
    }
    size_t n = strlen(path);
    int exe = n > 4 && strcasecmp(path + n - 4, ".exe") == 0;
    pid_t pid = fork();
    if (pid == 0) {
        /* The grandchild runs the program, so no child is left for the caller to wait for. */
        if (fork() == 0) {
            if (exe) execlp("mono", "mono", path, args, (char *)NULL);
            else execl(path, path, args, (char *)NULL);
        }
        _exit(0);
    }
    waitpid(pid, NULL, 0);
    return 1;
}
