/* Stand-in for the Windows DLL shfolder: SHGetFolderPathA only, for the one folder the
   shadow_2005 program asks for (CSIDL 28, the user's local application data). It answers
   with the folder this machine uses for it ($XDG_DATA_HOME, else $HOME/.local/share),
   which always exists on Windows, so it is made when missing. Mono loads this
   libshfolder.so from the exe's folder for `Lib "shfolder"`. */
#include <stdlib.h>
#include <string.h>
#include <stdio.h>
#include <sys/stat.h>

#define CSIDL_LOCAL_APPDATA 28
#define E_INVALIDARG ((int)0x80070057)
#define MAX_PATH 260

static void make_dirs(char *path)
{
    for (char *p = path + 1; *p; p++) {
        if (*p == '/') {
            *p = 0;
            mkdir(path, 0755);
            *p = '/';
        }
    }
    mkdir(path, 0755);
}

int SHGetFolderPathA(int hwnd, int csidl, int token, int flags, char *path)
{
    char buf[4096];
    const char *data = getenv("XDG_DATA_HOME");
    (void)hwnd; (void)token; (void)flags;
    if ((csidl & 0xff) != CSIDL_LOCAL_APPDATA || path == NULL)
        return E_INVALIDARG;
    if (data && *data)
        snprintf(buf, sizeof buf, "%s", data);
    else
        snprintf(buf, sizeof buf, "%s/.local/share", getenv("HOME") ? getenv("HOME") : "");
    if (strlen(buf) >= MAX_PATH)
        return E_INVALIDARG;
    make_dirs(buf);
    strcpy(path, buf);
    return 0;
}
