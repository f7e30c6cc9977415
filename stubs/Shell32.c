/* Stand-in for Shell32.dll's ShellExecuteA, which is not to be had off Windows. Built with gcc
 * as libShell32.so beside App.exe. It "opens" a file by writing the operation and the file's path
 * (backslashes read as /) to standard output and answers 33, a success value (above 32); when the
 * file is not there it says so and answers 2 (file not found), as the real function does. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>

int ShellExecuteA(int hwnd, const char *operation, const char *file, const char *parameters,
                  const char *directory, int show)
{
    char *path = strdup(file);
    char *c;
    int found;

    for (c = path; *c; c++)
        if (*c == '\\')
            *c = '/';
    found = access(path, F_OK) == 0;
    printf(found ? "%s %s\n" : "%s %s: file not found\n", operation, path);
    fflush(stdout);
    free(path);
    return found ? 33 : 2;
}
