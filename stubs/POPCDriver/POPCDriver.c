/* Stand-in for the OPC DA client driver (POPCDriver.dll) that 030 OPCWrap calls, built by gcc as libPOPCDriver.so.
   No OPC server here: the servers and their tags are a text file, POPCDRIVER_FILE (default POPCDriver.txt), read on
   every call:
       [<server name>]   a server, e.g. [Matrikon.OPC.Simulation.1]
       <tag>=<value>     a tag of that server and the value it reads
   Lines starting with # are comments. Results as 030 declares them: Connect 1, -1 server not found; ReadTag 1,
   -1 machine ID not connected, -2 empty tag name, -3 no such tag on the server, -5 value too long for the 512-byte
   buffer (the caller asks again at once with a 32767-byte one); Disconnect 1, 0 not connected, -1 ID never
   connected; IsConnected 1, 0, -1 likewise. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define MAX_IDS 64
static short ids[MAX_IDS];
static char servers[MAX_IDS][256];
static char connected[MAX_IDS];
static int id_count;
static int asked_larger;
static char line[40000];

static int find_slot(short id)
{
    for (int i = 0; i < id_count; i++)
        if (ids[i] == id) return i;
    return -1;
}

/* Looks for the server's section in the file and, when tag is given, for that tag in it: returns its value, or the
   section name when tag is NULL; NULL when not found. */
static const char *lookup(const char *server, const char *tag)
{
    const char *path = getenv("POPCDRIVER_FILE");
    FILE *f = fopen(path ? path : "POPCDriver.txt", "r");
    const char *found = NULL;
    int in_server = 0;
    if (!f) return NULL;
    while (!found && fgets(line, sizeof line, f)) {
        line[strcspn(line, "\r\n")] = 0;
        char *eq = strchr(line, '=');
        if (line[0] == '[') {
            line[strcspn(line, "]")] = 0;
            in_server = strcmp(line + 1, server) == 0;
            if (in_server && !tag) found = line + 1;
        } else if (in_server && tag && line[0] != '#' && eq) {
            *eq = 0;
            if (strcmp(line, tag) == 0) found = eq + 1;
        }
    }
    fclose(f);
    return found;
}

short Connect(short machineID, const char *serverName)
{
    int i = find_slot(machineID);
    if (!lookup(serverName, NULL)) return -1;
    if (i < 0) {
        if (id_count == MAX_IDS) return -2;
        i = id_count++;
        ids[i] = machineID;
    }
    snprintf(servers[i], sizeof servers[i], "%s", serverName);
    connected[i] = 1;
    return 1;
}

short Disconnect(short machineID)
{
    int i = find_slot(machineID);
    if (i < 0) return -1;
    if (!connected[i]) return 0;
    connected[i] = 0;
    return 1;
}

short IsConnected(short machineID)
{
    int i = find_slot(machineID);
    return i < 0 ? -1 : connected[i];
}

short ReadTag(short machineID, const char *tagName, char *value)
{
    int i = find_slot(machineID);
    if (i < 0 || !connected[i]) return -1;
    if (!tagName || !tagName[0]) return -2;
    const char *found = lookup(servers[i], tagName);
    if (!found) return -3;
    size_t length = strlen(found);
    if (length >= (asked_larger ? 32767 : 512)) {
        asked_larger = !asked_larger;
        return -5;
    }
    asked_larger = 0;
    memcpy(value, found, length + 1);
    return 1;
}
