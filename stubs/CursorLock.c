/* Stand-in for CursorLock.exe, the lock program that the setup starts; it is not part of this
   project and does not lock the cursor. It appends its arguments, one line a start, to
   CursorLock.log beside itself, and when /T is among them it runs until it is ended. */
#include <stdio.h>
#include <string.h>
#include <strings.h>
#include <unistd.h>

int main(int argc, char **argv) {
    char path[4096];
    ssize_t n = readlink("/proc/self/exe", path, sizeof path - 16);
    int i, wait = 0;
    FILE *log;
    if (n < 0) return 1;
    path[n] = 0;
    strcpy(strrchr(path, '/') + 1, "CursorLock.log");
    log = fopen(path, "a");
    for (i = 1; i < argc; i++) {
        fprintf(log, i > 1 ? " %s" : "%s", argv[i]);
        if (strcasecmp(argv[i], "/T") == 0) wait = 1;
    }
    fprintf(log, "\n");
    fclose(log);
    fclose(stdin), fclose(stdout), fclose(stderr); /* a window program holds no console */
    while (wait) pause();
    return 0;
}
