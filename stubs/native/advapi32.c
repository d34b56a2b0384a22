/* Stands in for ADVAPI32.DLL GetUserNameA(name, len) (w_error_trap.getusernamea): copies the login name
   of the user running the program into name; len is the buffer size in, the length with its NUL out;
   a buffer too small gives FALSE with the size needed in len. */
#include <pwd.h>
#include <string.h>
#include <unistd.h>

int GetUserNameA(char *name, unsigned *len)
{
    struct passwd *pw = getpwuid(getuid());
    const char *user = pw ? pw->pw_name : "";
    unsigned need = (unsigned)strlen(user) + 1;
    if (!name || *len < need) { *len = need; return 0; }
    memcpy(name, user, need);
    *len = need;
    return 1;
}
