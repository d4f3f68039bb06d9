/* Stand-in for FormatMessage of Windows' kernel32.dll, built as libkernel32.so; the dllmap in
 * RemoteMapper.exe.config points FormatMessage here. It gives the system text of the Win32 codes
 * that this program meets, in a buffer that it allocates (FORMAT_MESSAGE_ALLOCATE_BUFFER, which
 * Mono frees), and 0 for any other code or use. */
#include <stdlib.h>
#include <string.h>

#define FORMAT_MESSAGE_ALLOCATE_BUFFER 0x100
#define FORMAT_MESSAGE_FROM_SYSTEM 0x1000

static const struct { int code; const char *text; } messages[] = {
    {0, "The operation completed successfully."},
    {5, "Access is denied."},
    {66, "The network resource type is not correct."},
    {67, "The network name cannot be found."},
    {85, "The local device name is already in use."},
    {86, "The specified network password is not correct."},
    {170, "The requested resource is in use."},
    {234, "More data is available."},
    {1200, "The specified device name is invalid."},
    {1201, "The device is not currently connected but it is a remembered connection."},
    {1202, "The local device name has a remembered connection to another network resource."},
    {1203, "The network path was either typed incorrectly, does not exist, or the network provider is not currently available. Please try retyping the path or contact your network administrator."},
    {1204, "The specified network provider name is invalid."},
    {1205, "Unable to open the network connection profile."},
    {1206, "The network connection profile is corrupted."},
    {1208, "An extended error has occurred."},
    {1219, "Multiple connections to a server or shared resource by the same user, using more than one user name, are not allowed. Disconnect all previous connections to the server or shared resource and try again."},
    {1222, "The network is not present or not started."},
    {1223, "The operation was canceled by the user."},
    {1312, "A specified logon session does not exist. It may already have been terminated."},
    {2250, "This network connection does not exist."},
    {2401, "There are open files on this connection."},
    {2404, "The device is being accessed by an active process."},
};

int FormatMessage(int flags, void **source, int id, int language, char **buffer, int size, void **arguments)
{
    size_t i;
    (void)source;
    (void)language;
    (void)size;
    (void)arguments;
    if (!(flags & FORMAT_MESSAGE_FROM_SYSTEM) || !(flags & FORMAT_MESSAGE_ALLOCATE_BUFFER))
        return 0;
    for (i = 0; i < sizeof messages / sizeof messages[0]; i++)
        if (messages[i].code == id) {
            size_t n = strlen(messages[i].text);
            *buffer = malloc(n + 3);
            memcpy(*buffer, messages[i].text, n);
            memcpy(*buffer + n, "\r\n", 3);
            return (int)n + 2;
        }
    return 0;
}
