/*
 * Stand-in for winmm.dll's mciSendStringA, built as libwinmm.so and placed beside
 * Velnonor.exe so that MciSound's DllImport("winmm.dll") finds it under Mono.
 * There is no audio device here: it checks, opens and closes aliases, logs every
 * command to stderr, and reports every sound as stopped. It plays nothing.
 */
#include <stdio.h>
#include <string.h>
#include <unistd.h>

#define MCIERR_INVALID_DEVICE_NAME 263
#define MCIERR_FILE_NOT_FOUND 275
#define MAX_ALIAS 16

static char aliases[MAX_ALIAS][64];

static int find_alias(const char *name)
{
    for (int i = 0; i < MAX_ALIAS; i++)
        if (aliases[i][0] && strcmp(aliases[i], name) == 0)
            return i;
    return -1;
}

/* open "path" type mpegvideo alias NAME */
static int mci_open(const char *cmd)
{
    char path[1024], name[64];
    const char *q1 = strchr(cmd, '"'), *q2 = q1 ? strchr(q1 + 1, '"') : NULL;
    const char *a = strstr(cmd, " alias ");
    if (!q1 || !q2 || !a || (size_t)(q2 - q1) > sizeof path || sscanf(a + 7, "%63s", name) != 1)
        return MCIERR_INVALID_DEVICE_NAME;
    memcpy(path, q1 + 1, q2 - q1 - 1);
    path[q2 - q1 - 1] = '\0';
    for (char *p = path; *p; p++)       /* Windows paths reach here as they are */
        if (*p == '\\')
            *p = '/';
    if (access(path, R_OK) != 0)
        return MCIERR_FILE_NOT_FOUND;
    int i = find_alias(name);
    if (i < 0)
        for (i = 0; i < MAX_ALIAS && aliases[i][0]; i++)
            ;
    if (i >= MAX_ALIAS)
        return MCIERR_INVALID_DEVICE_NAME;
    strcpy(aliases[i], name);
    return 0;
}

int mciSendStringA(const char *command, char *ret, int retlen, int callback)
{
    char verb[32] = "", name[64] = "";
    (void)callback;
    fprintf(stderr, "winmm: %s\n", command);
    if (sscanf(command, "%31s %63s", verb, name) < 2)
        return MCIERR_INVALID_DEVICE_NAME;
    if (strcmp(verb, "open") == 0)
        return mci_open(command);
    int i = find_alias(name);
    if (i < 0)
        return MCIERR_INVALID_DEVICE_NAME;
    if (strcmp(verb, "close") == 0)
        aliases[i][0] = '\0';
    else if (strcmp(verb, "status") == 0 && ret && retlen > 0)
        snprintf(ret, retlen, "stopped");
    return 0;
}
