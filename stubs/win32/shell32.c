/* Stand-in for the Windows shell32 DLL on Linux (see README): only SHGetFolderPath,
 * as part 004's FileManager.GetSystemVisibleDataPath calls it. The shared documents
 * folder is $HOME/Documents. The buffer is the caller's (256 characters, ANSI). */
#include <stdio.h>
#include <stdlib.h>

int SHGetFolderPath(void *hwnd, int folder, void *token, int flags, char *path)
{
    const char *home = getenv("HOME");
    (void)hwnd; (void)folder; (void)token; (void)flags;
    if (path == NULL)
        return 1;
    snprintf(path, 256, "%s/Documents", home ? home : "");
    return 0;
}
