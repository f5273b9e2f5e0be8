/* Stand-in for Windows' mpr.dll, built as libmpr.so, which Mono loads for "mpr.dll".
   It connects drives to a stand-in file server kept in folders: the share \\server\share is the
   folder /server/share, the server's accounts are the "user password" lines of /server/.accounts,
   and drive X: connected is the symbolic link /mnt/X: to the share's folder. */
#include <errno.h>
#include <stdio.h>
#include <string.h>
#include <sys/stat.h>
#include <unistd.h>

typedef struct {
    int dwScope, dwType, dwDisplayType, dwUsage;
    char *lpLocalName, *lpRemoteName, *lpComment, *lpProvider;
} NETRESOURCEA;

static int is_folder(const char *path)
{
    struct stat st;
    return stat(path, &st) == 0 && S_ISDIR(st.st_mode);
}

int WNetAddConnection2A(NETRESOURCEA *res, const char *password, const char *user, int flags)
{
    char server[256] = "", share[256] = "", folder[600], line[600], name[256], pass[256];
    int found = 0;
    FILE *accounts;

    sscanf(res->lpRemoteName, "\\\\%255[^\\]\\%255[^\\]", server, share);
    snprintf(folder, sizeof folder, "/%s", server);
    if (!*server || !is_folder(folder))
        return 1203; /* ERROR_NO_NET_OR_BAD_PATH */
    snprintf(folder, sizeof folder, "/%s/%s", server, share);
    if (!*share || !is_folder(folder))
        return 67; /* ERROR_BAD_NET_NAME */
    snprintf(line, sizeof line, "/%s/.accounts", server);
    if ((accounts = fopen(line, "r"))) {
        while (!found && fgets(line, sizeof line, accounts))
            found = sscanf(line, "%255s %255s", name, pass) == 2 && !strcmp(name, user) && !strcmp(pass, password);
        fclose(accounts);
    }
    if (!found)
        return 1326; /* ERROR_INVALID_PASSUSER */
    snprintf(line, sizeof line, "/mnt/%s", res->lpLocalName);
    if (symlink(folder, line) != 0)
        return errno == EEXIST ? 85 : 1200; /* ERROR_ALREADY_ASSIGNED, else ERROR_BAD_DEVICE */
    return 0;
}
