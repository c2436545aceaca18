/* Stand-in for the Windows user32 DLL on Linux (see README): only FindWindow.
 * The one window class the programs ask for is the measuring host's main window.
 * It "exists" while the host stand-in runs, that is while PCDLRN_PART_PROGRAM
 * names the host's open part program (stubs/PCDLRN). */
#include <stdlib.h>

void *FindWindow(const void *window_class, const void *title)
{
    const char *program = getenv("PCDLRN_PART_PROGRAM");
    (void)window_class; (void)title;
    return (program != NULL && *program != '\0') ? (void *)1 : NULL;
}
