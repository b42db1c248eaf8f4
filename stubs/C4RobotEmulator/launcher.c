/* Stand-in launcher for the emulator program (see Program.cs): a native executable named as
   frmEmulator starts and looks up the emulator (C4RobotEmulator_2022_MFC.exe, ..._E_MFC.exe), so
   that Process.GetProcessesByName finds it under Mono. It runs C4RobotEmulator.exe (beside it)
   with mono, passes the arguments on and returns its exit code; the child ends with it. */
#include <libgen.h>
#include <limits.h>
#include <signal.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/prctl.h>
#include <sys/wait.h>
#include <unistd.h>

int main(int argc, char **argv)
{
    char self[PATH_MAX], target[PATH_MAX + 32];
    ssize_t n = readlink("/proc/self/exe", self, sizeof self - 1);
    if (n <= 0) return 7;
    self[n] = 0;
    snprintf(target, sizeof target, "%s/C4RobotEmulator.exe", dirname(self));

    char **cargv = calloc(argc + 2, sizeof *cargv);
    cargv[0] = "mono";
    cargv[1] = target;
    for (int i = 1; i < argc; i++) cargv[i + 1] = argv[i];

    pid_t pid = fork();
    if (pid < 0) return 7;
    if (pid == 0) {
        prctl(PR_SET_PDEATHSIG, SIGKILL);
        execvp("mono", cargv);
        _exit(7);
    }
    int status = 0;
    while (waitpid(pid, &status, 0) < 0) { }
    return WIFEXITED(status) ? WEXITSTATUS(status) : 7;
}
