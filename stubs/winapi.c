/* Stand-in for the two Windows calls that frmMain declares, built as libshell32.so ("shell32.dll")
 * and libuser32.so ("user32"): SHEmptyRecycleBinA empties the desktop trash
 * ($XDG_DATA_HOME/Trash, by default ~/.local/share/Trash); GetDesktopWindow gives a null handle. */
#define _XOPEN_SOURCE 500
#include <ftw.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

static int remove_entry(const char *path, const struct stat *sb, int type, struct FTW *ftw)
{
    (void)sb; (void)type;
    return ftw->level > 0 ? remove(path) : 0;
}

int SHEmptyRecycleBinA(void *hwnd, const char *root, int flags)
{
    (void)hwnd; (void)root; (void)flags;
    const char *data = getenv("XDG_DATA_HOME");
    const char *home = getenv("HOME");
    const char *sub[] = { "files", "info" };
    char dir[4096];
    for (int i = 0; i < 2; i++) {
        if (data && *data)
            snprintf(dir, sizeof dir, "%s/Trash/%s", data, sub[i]);
        else
            snprintf(dir, sizeof dir, "%s/.local/share/Trash/%s", home ? home : "", sub[i]);
        nftw(dir, remove_entry, 16, FTW_DEPTH | FTW_PHYS);
    }
    return 0;
}

void *GetDesktopWindow(void)
{
    return NULL;
}
