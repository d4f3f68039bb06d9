/* Stand-in for Windows' mpr.dll (the network connections API), built as libmpr.so.
 * There is no Windows network here: the mapped drives live in one plain text table, a line a
 * drive ("G:<TAB>\\SERVER\share<TAB>user"), at the path that REMOTEMAPPER_NET names (by default
 * remotemapper-net.txt in the temp folder). The Scripting and WScript.Network stand-ins read and
 * change the same table through these three calls. */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

#define NO_ERROR 0
#define ERROR_BAD_NET_NAME 67
#define ERROR_ALREADY_ASSIGNED 85
#define ERROR_MORE_DATA 234
#define ERROR_BAD_DEVICE 1200
#define ERROR_SESSION_CREDENTIAL_CONFLICT 1219
#define ERROR_NOT_CONNECTED 2250
#define LINE_MAX_LEN 1024

#pragma pack(push, 1)
typedef struct {
    int dwScope, dwType, dwDisplayType, dwUsage;
    char *lpLocalName, *lpRemoteName, *lpComment, *lpProvider;
} NETRESOURCEA;
#pragma pack(pop)

static const char *table_path(void)
{
    static char path[LINE_MAX_LEN];
    const char *env = getenv("REMOTEMAPPER_NET");
    const char *tmp = getenv("TMPDIR");
    if (env && *env)
        return env;
    snprintf(path, sizeof path, "%s/remotemapper-net.txt", tmp && *tmp ? tmp : "/tmp");
    return path;
}

/* "G:" or "g:" gives 'G'; anything else is not a drive letter and gives 0. */
static char drive_letter(const char *name)
{
    if (name && isalpha((unsigned char)name[0]) && name[1] == ':' && name[2] == '\0')
        return (char)toupper((unsigned char)name[0]);
    return 0;
}

/* Length of the server part of "\\server\share", or 0 when the name has not that form. */
static size_t server_length(const char *unc)
{
    const char *end, *share;
    if (!unc || unc[0] != '\\' || unc[1] != '\\')
        return 0;
    end = strchr(unc + 2, '\\');
    if (!end || end == unc + 2)
        return 0;
    share = end + 1;
    if (*share == '\0' || *share == '\\')
        return 0;
    return (size_t)(end - unc - 2);
}

/* Splits a table line into its letter, share and user; the share and user point into line. */
static int parse_line(char *line, char *letter, char **share, char **user)
{
    char *tab;
    line[strcspn(line, "\r\n")] = '\0';
    if (!isalpha((unsigned char)line[0]) || line[1] != ':' || line[2] != '\t')
        return 0;
    *letter = (char)toupper((unsigned char)line[0]);
    *share = line + 3;
    tab = strchr(*share, '\t');
    *user = "";
    if (tab) {
        *tab = '\0';
        *user = tab + 1;
    }
    return 1;
}

/* Finds the line of a letter; copies its share into share (when given) and returns 1. */
static int find_drive(char letter, char *share, size_t size)
{
    char line[LINE_MAX_LEN], l, *s, *u;
    FILE *f = fopen(table_path(), "r");
    int found = 0;
    if (!f)
        return 0;
    while (!found && fgets(line, sizeof line, f))
        if (parse_line(line, &l, &s, &u) && l == letter) {
            found = 1;
            if (share)
                snprintf(share, size, "%s", s);
        }
    fclose(f);
    return found;
}

int WNetAddConnection2A(NETRESOURCEA *nr, const char *password, const char *user, int flags)
{
    char line[LINE_MAX_LEN], l, *s, *u, letter = drive_letter(nr->lpLocalName);
    size_t server = server_length(nr->lpRemoteName);
    const char *name = user ? user : "";
    int result = NO_ERROR;
    FILE *f;
    (void)password;
    (void)flags;
    if (!letter)
        return ERROR_BAD_DEVICE;
    if (!server)
        return ERROR_BAD_NET_NAME;
    if (letter == 'C') /* the local root file system, as the Scripting stand-in shows it */
        return ERROR_ALREADY_ASSIGNED;
    f = fopen(table_path(), "r");
    while (f && result == NO_ERROR && fgets(line, sizeof line, f)) {
        if (!parse_line(line, &l, &s, &u))
            continue;
        if (l == letter)
            result = ERROR_ALREADY_ASSIGNED;
        else if (server_length(s) == server && strncasecmp(s + 2, nr->lpRemoteName + 2, server) == 0
                 && strcasecmp(u, name) != 0)
            result = ERROR_SESSION_CREDENTIAL_CONFLICT;
    }
    if (f)
        fclose(f);
    if (result != NO_ERROR)
        return result;
    f = fopen(table_path(), "a");
    if (!f)
        return ERROR_BAD_DEVICE;
    fprintf(f, "%c:\t%s\t%s\n", letter, nr->lpRemoteName, name);
    fclose(f);
    return NO_ERROR;
}

int WNetCancelConnection2A(const char *name, int flags, int force)
{
    char path[LINE_MAX_LEN + 8], line[LINE_MAX_LEN], copy[LINE_MAX_LEN], l, *s, *u;
    char letter = drive_letter(name);
    FILE *in, *out;
    (void)flags;
    (void)force;
    if (!letter || !find_drive(letter, NULL, 0))
        return ERROR_NOT_CONNECTED;
    snprintf(path, sizeof path, "%s.new", table_path());
    in = fopen(table_path(), "r");
    out = fopen(path, "w");
    if (!out) {
        fclose(in);
        return ERROR_NOT_CONNECTED;
    }
    while (fgets(line, sizeof line, in)) {
        memcpy(copy, line, sizeof line);
        if (!parse_line(copy, &l, &s, &u) || l != letter)
            fputs(line, out);
    }
    fclose(in);
    fclose(out);
    return rename(path, table_path()) == 0 ? NO_ERROR : ERROR_NOT_CONNECTED;
}

int WNetGetConnectionA(const char *local, char *remote, unsigned int *length)
{
    char share[LINE_MAX_LEN], letter = drive_letter(local);
    size_t needed;
    if (!letter)
        return ERROR_BAD_DEVICE;
    if (!find_drive(letter, share, sizeof share))
        return ERROR_NOT_CONNECTED;
    needed = strlen(share) + 1;
    if (!remote || *length < needed) {
        *length = (unsigned int)needed;
        return ERROR_MORE_DATA;
    }
    memcpy(remote, share, needed);
    return NO_ERROR;
}
