/* Stand-in for the Windows process host, built as the native executable FirewallFortify next to
 * FirewallFortify.exe: it runs the program under the Mono runtime, so that the process bears the
 * program's name (as an .exe's process does on Windows) and /kill finds the other copies by it. */
#include <stdlib.h>
#include <string.h>
#include <unistd.h>

int mono_main(int argc, char *argv[]); /* exported by libmono-2.0 */

int main(int argc, char *argv[])
{
    static char program[4096];
    ssize_t n = readlink("/proc/self/exe", program, sizeof program - 5);
    char **args = calloc(argc + 2, sizeof *args);
    if (n < 0 || !args) return 1;
    strcpy(program + n, ".exe");
    args[0] = argv[0];
    args[1] = program;
    memcpy(args + 2, argv + 1, argc * sizeof *args); /* the arguments and their closing NULL */
    return mono_main(argc + 1, args);
}
