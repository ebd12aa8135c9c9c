/* Stand-in for search_devicemanager.dll, which looks up a device by name in the Windows device
 * manager and returns its COM port number. Here a serial port is a file COM<n> in the folder
 * where the program runs (a socat pty link, see README); searchComName returns the lowest such
 * n whose target exists, or -1 when there is none. The device name asked for is not used.
 * Built by src/pblock.vbproj as libsearch_devicemanager.so beside pblock.exe. */
#include <dirent.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>

int searchComName(const void *comName)
{
    DIR *dir = opendir(".");
    struct dirent *entry;
    struct stat st;
    int found = -1;
    (void)comName;
    if (dir == NULL)
        return -1;
    while ((entry = readdir(dir)) != NULL) {
        char *end;
        long n;
        if (strncmp(entry->d_name, "COM", 3) != 0)
            continue;
        n = strtol(entry->d_name + 3, &end, 10);
        if (end == entry->d_name + 3 || *end != '\0' || n < 0)
            continue;
        if (stat(entry->d_name, &st) != 0)
            continue;
        if (found == -1 || n < found)
            found = (int)n;
    }
    closedir(dir);
    return found;
}
