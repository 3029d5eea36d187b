/*
 * Stand-in for the Windows CE coredll.dll, holding only CreateProcess, which the forms' Help
 * items call to start the help viewer. Built as libcoredll.so beside PocketChefInterface.exe,
 * where Mono finds it for "coredll.dll".
 *
 * CreateProcess starts the program named by imageName, looked up on PATH, with cmdLine as its
 * one argument, and does not wait for it. It returns nonzero when the program was started and
 * 0 when it could not be, as the device does. The other arguments are not used.
 */
#define _GNU_SOURCE
#include <errno.h>
#include <fcntl.h>
#include <sys/wait.h>
#include <unistd.h>

int CreateProcess(const char *imageName, const char *cmdLine, void *processAttributes,
                  void *threadAttributes, int inheritHandles, int creationFlags,
                  void *environment, void *currentDir, unsigned char *startupInfo,
                  void *processInfo)
{
    int status[2];
    char failed;
    ssize_t got;
    pid_t child;

    if (imageName == NULL || pipe2(status, O_CLOEXEC) != 0)
        return 0;

    child = fork();
    if (child == 0) {
        /* The child starts the program in a grandchild and exits at once, so nothing is left
           to wait for. The grandchild writes to the pipe only when exec fails; a successful
           exec closes the pipe unwritten. */
        if (fork() == 0) {
            char *const argv[] = { (char *)imageName, (char *)cmdLine, NULL };
            close(status[0]);
            execvp(imageName, argv);
            failed = 1;
            (void)write(status[1], &failed, 1);
            _exit(127);
        }
        _exit(0);
    }
    close(status[1]);
    if (child < 0) {
        close(status[0]);
        return 0;
    }
    while (waitpid(child, NULL, 0) < 0 && errno == EINTR)
        ;
    do
        got = read(status[0], &failed, 1);
    while (got < 0 && errno == EINTR);
    close(status[0]);
    return got == 0;
}
