/* Stand-in for the maker's psClient7z.dll: PSClient7zDotNET extracts the entry dxfName of a 7z
   archive into exportPath by running Debian's 7z program (p7zip-full). '\' is taken as '/'.
   Returns 0 when the file was extracted, non-zero otherwise. */
#include <stdio.h>
#include <string.h>
#include <sys/wait.h>
#include <unistd.h>
#include <fcntl.h>

static void unix_path(char *out, size_t size, const char *in)
{
    snprintf(out, size, "%s", in ? in : "");
    for (char *p = out; *p; p++) if (*p == '\\') *p = '/';
}

int PSClient7zDotNET(const char *archive, const char *dxfName, const char *sevenZipDll, const char *exportPath)
{
    char arc[4096], dir[4096], out[4100], target[8300];
    unix_path(arc, sizeof arc, archive);
    unix_path(dir, sizeof dir, exportPath);
    snprintf(out, sizeof out, "-o%s", dir);
    pid_t pid = fork();
    if (pid < 0) return 1;
    if (pid == 0) {
        int devnull = open("/dev/null", O_RDWR);
        dup2(devnull, 0);
        dup2(devnull, 1);
        dup2(devnull, 2);
        execlp("7z", "7z", "e", "-y", "-p", out, arc, dxfName, (char *)NULL);
        _exit(127);
    }
    int status = 0;
    if (waitpid(pid, &status, 0) < 0 || !WIFEXITED(status) || WEXITSTATUS(status) != 0) return 2;
    snprintf(target, sizeof target, "%s/%s", dir, dxfName);
    return access(target, F_OK) == 0 ? 0 : 3;
}
