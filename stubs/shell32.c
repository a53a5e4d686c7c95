/* Stand-in for the two calls of Windows' shell32.dll that the cleanup window makes, built into
   libshell32.so. SHEmptyRecycleBin empties this desktop's trash, the files and info folders of
   Trash under XDG_DATA_HOME (by default ~/.local/share); SHUpdateRecycleBinIcon has no icon to
   refresh here. Both return 0 (S_OK). */
#define _XOPEN_SOURCE 500
#include <ftw.h>
#include <stdio.h>
#include <stdlib.h>

static int remove_entry(const char *path, const struct stat *st, int flag, struct FTW *ftw)
{
    (void)st; (void)flag;
    if (ftw->level > 0)
        remove(path);
    return 0;
}

int SHEmptyRecycleBin(int hwnd, const char *root_path, int flags)
{
    const char *data = getenv("XDG_DATA_HOME");
    const char *parts[] = { "files", "info" };
    char path[4096];
    (void)hwnd; (void)root_path; (void)flags;
    for (int i = 0; i < 2; i++) {
        if (data && *data)
            snprintf(path, sizeof path, "%s/Trash/%s", data, parts[i]);
        else
            snprintf(path, sizeof path, "%s/.local/share/Trash/%s", getenv("HOME"), parts[i]);
        nftw(path, remove_entry, 16, FTW_DEPTH | FTW_PHYS);
    }
    return 0;
}

int SHUpdateRecycleBinIcon(void)
{
    return 0;
}
