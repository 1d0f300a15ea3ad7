/* Stand-in of the desktop shell's shell32.dll, a Windows DLL that can't be had here: ShellExecuteA
 * alone, with the parameters of the Declare in PDIU.vb. It appends the operation and the file it
 * was asked to open, as one line, to calls.log in the working directory, and returns 42, above 32,
 * which is success in ShellExecute's terms. */
#include <stdint.h>
#include <stdio.h>

intptr_t ShellExecuteA(intptr_t hWnd, const char *operation, const char *file, const char *parameters,
                       const char *directory, int windowStyle)
{
    FILE *log = fopen("calls.log", "a");
    if (log == NULL)
        return 2;
    fprintf(log, "%s %s\n", operation, file);
    fclose(log);
    return 42;
}
