/*
 * Stand-in for the Windows DLL mpr.dll: the three calls that frmmain.findcomputersinnet makes to
 * list the network neighbourhood (WNetOpenEnum, WNetEnumResource, WNetCloseEnum). Built with the
 * machine's cc into libmpr.so beside the exe, where Mono finds it for DllImport("mpr.dll").
 *
 * This machine's neighbourhood is each host name on the IPv4 lines of /etc/hosts, or of the
 * hosts-format file that the environment variable LANMSG_HOSTS names, once each, given as "\\NAME"
 * in lpRemoteName. Under Mono a NETRESOURCE is 4 ints, then 4 UTF-8 char* pointers.
 */
#include <arpa/inet.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define NO_ERROR 0
#define ERROR_MORE_DATA 234
#define ERROR_NO_MORE_ITEMS 259
#define ERROR_NOT_ENOUGH_MEMORY 8

typedef struct {
    int scope, type, display_type, usage;
    char *local_name, *remote_name, *comment, *provider;
} NETRESOURCE;

typedef struct {
    char **names;
    int count, next;
} ENUM_STATE;

static int known(ENUM_STATE *state, const char *name)
{
    for (int i = 0; i < state->count; i++)
        if (strcmp(state->names[i], name) == 0)
            return 1;
    return 0;
}

int WNetOpenEnum(int scope, int type, int usage, void *resource, void **handle)
{
    const char *path = getenv("LANMSG_HOSTS");
    FILE *hosts = fopen(path && *path ? path : "/etc/hosts", "r");
    ENUM_STATE *state = calloc(1, sizeof *state);
    char line[1024], address[sizeof(struct in_addr)];

    if (!state)
        return ERROR_NOT_ENOUGH_MEMORY;
    while (hosts && fgets(line, sizeof line, hosts)) {
        line[strcspn(line, "#\r\n")] = '\0';
        char *field = strtok(line, " \t");
        if (!field || inet_pton(AF_INET, field, address) != 1)
            continue;
        while ((field = strtok(NULL, " \t")) != NULL) {
            if (known(state, field))
                continue;
            state->names = realloc(state->names, (state->count + 1) * sizeof *state->names);
            state->names[state->count++] = strdup(field);
        }
    }
    if (hosts)
        fclose(hosts);
    *handle = state;
    return NO_ERROR;
}

/* Writes as many entries as *count asks (-1: all) and the buffer holds: the structs first, their
 * strings from the end of the buffer down. */
int WNetEnumResource(void *handle, int *count, void *buffer, int *size)
{
    ENUM_STATE *state = handle;
    NETRESOURCE *entry = buffer;
    char *strings = (char *)buffer + *size;
    int written = 0;

    if (state->next >= state->count)
        return ERROR_NO_MORE_ITEMS;
    while (state->next < state->count && (*count < 0 || written < *count)) {
        size_t length = strlen(state->names[state->next]) + 3;
        if ((char *)(entry + 1) > strings - length)
            break;
        strings -= length;
        snprintf(strings, length, "\\\\%s", state->names[state->next]);
        memset(entry, 0, sizeof *entry);
        entry->remote_name = strings;
        entry++;
        written++;
        state->next++;
    }
    if (written == 0)
        return ERROR_MORE_DATA;
    *count = written;
    return NO_ERROR;
}

int WNetCloseEnum(void *handle)
{
    ENUM_STATE *state = handle;
    for (int i = 0; i < state->count; i++)
        free(state->names[i]);
    free(state->names);
    free(state);
    return NO_ERROR;
}
