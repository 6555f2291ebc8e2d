/*
 * Stand-in for Windows' netapi32.dll and mpr.dll: not the real account and network-browse
 * services, only the calls that XSBAP makes, working on a simulated network. Built as
 * libnetapi32.so and libmpr.so, which Mono loads for "netapi32.dll" and "mpr.dll".
 *
 * The network is a text file named by the environment variable XSBAP_NETWORK, one account a line,
 * five fields separated by tabs:  domain  computer  user  password  flags
 * (flags: UF_ACCOUNTDISABLE 2, UF_LOCKOUT 16). Every change is written back to the file.
 */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

#define MAX_ACCOUNTS 256
#define FIELD 256
#define UF_ACCOUNTDISABLE 2
#define UF_LOCKOUT 16
#define NETWORK_PROVIDER "Microsoft Windows Network"

typedef uint16_t wchar16;

struct account { char domain[FIELD], computer[FIELD], user[FIELD], password[FIELD]; int flags; };
static struct account accounts[MAX_ACCOUNTS];
static int account_count;

/* Reads the file named by XSBAP_NETWORK; 0 when there is none. */
static int load(void)
{
    const char *path = getenv("XSBAP_NETWORK");
    FILE *file = path ? fopen(path, "r") : NULL;
    char line[5 * FIELD + 16];
    account_count = 0;
    if (!file)
        return 0;
    while (account_count < MAX_ACCOUNTS && fgets(line, sizeof line, file)) {
        struct account *a = &accounts[account_count];
        char *fields[5], *p = line;
        int n = 0;
        line[strcspn(line, "\r\n")] = 0;
        fields[n++] = p;
        while (n < 5 && (p = strchr(p, '\t')) != NULL) {
            *p++ = 0;
            fields[n++] = p;
        }
        if (n < 5)
            continue;
        snprintf(a->domain, FIELD, "%s", fields[0]);
        snprintf(a->computer, FIELD, "%s", fields[1]);
        snprintf(a->user, FIELD, "%s", fields[2]);
        snprintf(a->password, FIELD, "%s", fields[3]);
        a->flags = atoi(fields[4]);
        account_count++;
    }
    fclose(file);
    return 1;
}

static void save(void)
{
    FILE *file = fopen(getenv("XSBAP_NETWORK"), "w");
    if (!file)
        return;
    for (int i = 0; i < account_count; i++)
        fprintf(file, "%s\t%s\t%s\t%s\t%d\n", accounts[i].domain, accounts[i].computer,
                accounts[i].user, accounts[i].password, accounts[i].flags);
    fclose(file);
}

static void utf16_to_utf8(const wchar16 *s, char *out, size_t size)
{
    size_t n = 0;
    for (; s && *s; s++) {
        uint32_t c = *s;
        char bytes[4];
        int len;
        if (c >= 0xD800 && c < 0xDC00 && s[1] >= 0xDC00 && s[1] < 0xE000)
            c = 0x10000 + ((c - 0xD800) << 10) + (*++s - 0xDC00);
        if (c < 0x80) {
            bytes[0] = c; len = 1;
        } else if (c < 0x800) {
            bytes[0] = 0xC0 | c >> 6; bytes[1] = 0x80 | (c & 0x3F); len = 2;
        } else if (c < 0x10000) {
            bytes[0] = 0xE0 | c >> 12; bytes[1] = 0x80 | (c >> 6 & 0x3F); bytes[2] = 0x80 | (c & 0x3F); len = 3;
        } else {
            bytes[0] = 0xF0 | c >> 18; bytes[1] = 0x80 | (c >> 12 & 0x3F); bytes[2] = 0x80 | (c >> 6 & 0x3F);
            bytes[3] = 0x80 | (c & 0x3F); len = 4;
        }
        if (n + len >= size)
            break;
        memcpy(out + n, bytes, len);
        n += len;
    }
    out[n] = 0;
}

/* Writes a UTF-8 string as UTF-16 to out, which holds strlen(s) + 1 units; returns out. */
static wchar16 *utf8_to_utf16(const char *s, wchar16 *out)
{
    const unsigned char *p = (const unsigned char *)s;
    wchar16 *o = out;
    while (*p) {
        uint32_t c = *p++;
        int more = c >= 0xF0 ? 3 : c >= 0xE0 ? 2 : c >= 0xC0 ? 1 : 0;
        c &= more ? 0x3F >> more : 0x7F;
        while (more-- && (*p & 0xC0) == 0x80)
            c = c << 6 | (*p++ & 0x3F);
        if (c >= 0x10000) {
            *o++ = 0xD800 + ((c - 0x10000) >> 10);
            c = 0xDC00 + ((c - 0x10000) & 0x3FF);
        }
        *o++ = c;
    }
    *o = 0;
    return out;
}

static const char *skip_backslashes(const char *name)
{
    while (*name == '\\')
        name++;
    return name;
}

/* Finds the account of a user on a computer ("NAME" or "\\NAME"): 53 for an unknown computer,
   2221 for an unknown user, else 0. */
static int find_account(const char *computer, const char *user, struct account **found)
{
    int computer_known = 0;
    computer = skip_backslashes(computer ? computer : "");
    if (!load())
        return 53;
    for (int i = 0; i < account_count; i++) {
        if (strcasecmp(accounts[i].computer, computer) != 0)
            continue;
        computer_known = 1;
        if (user && strcasecmp(accounts[i].user, user) == 0) {
            *found = &accounts[i];
            return 0;
        }
    }
    return computer_known ? 2221 : 53;
}

/* ---- netapi32.dll ----
   The Declare statements pass each ByVal String as a VB by-reference string, which Mono hands
   over as UTF-8 even where the Declare says Unicode; a BSTR and the returned strings are UTF-16. */

typedef struct {
    wchar16 *name, *full_name, *comment;
    uint32_t flags, user_id;
} USER_INFO_20;

int NetUserGetInfo(const char *server, const char *user, uint32_t level, void **buffer)
{
    struct account *a;
    int rc = find_account(server, user, &a);
    USER_INFO_20 *info;
    size_t units;
    if (rc)
        return rc;
    if (level != 20)
        return 124; /* ERROR_INVALID_LEVEL */
    /* One block, the strings after the structure, so that NetApiBufferFree releases it all. */
    units = strlen(a->user) + 1;
    info = calloc(1, sizeof *info + (units + 1) * sizeof(wchar16));
    info->name = info->full_name = utf8_to_utf16(a->user, (wchar16 *)(info + 1));
    info->comment = info->name + units;
    info->flags = a->flags;
    info->user_id = 1000 + (uint32_t)(a - accounts);
    *buffer = info;
    return 0;
}

int NetApiBufferFree(void *buffer)
{
    free(buffer);
    return 0;
}

int NetUserSetInfo(const char *server, const char *user, uint32_t level, void *buffer, uint32_t *parm_err)
{
    struct account *a;
    int rc = find_account(server, user, &a);
    if (rc)
        return rc;
    if (level == 1003)
        utf16_to_utf8(*(wchar16 **)buffer, a->password, FIELD);
    else if (level == 1008)
        a->flags = *(uint32_t *)buffer;
    else
        return 124;
    if (parm_err)
        *parm_err = 0;
    save();
    return 0;
}

int NetUserChangePassword(const char *computer, const char *user, const char *old_password, const char *new_password)
{
    struct account *a;
    int rc = find_account(computer, user, &a);
    if (rc)
        return rc;
    if (strcmp(a->password, old_password ? old_password : "") != 0)
        return 86; /* ERROR_INVALID_PASSWORD */
    if (a->flags & UF_ACCOUNTDISABLE)
        return 1331; /* ERROR_ACCOUNT_DISABLED */
    if (a->flags & UF_LOCKOUT)
        return 1909; /* ERROR_ACCOUNT_LOCKED_OUT */
    snprintf(a->password, FIELD, "%s", new_password ? new_password : "");
    save();
    return 0;
}

/* ---- mpr.dll ---- */

typedef struct {
    uint32_t scope, type, display_type, usage;
    char *local_name, *remote_name, *comment, *provider;
} NETRESOURCEA;

#define MAX_ENUMERATIONS 16
/* The names under one opened container, given out in order. */
struct enumeration {
    int used, next, count;
    uint32_t display_type;
    char names[MAX_ACCOUNTS][FIELD + 2];
};
static struct enumeration enumerations[MAX_ENUMERATIONS];

static void add_name(struct enumeration *e, const char *prefix, const char *name)
{
    char full[FIELD + 2];
    snprintf(full, sizeof full, "%s%s", prefix, name);
    for (int i = 0; i < e->count; i++)
        if (strcasecmp(e->names[i], full) == 0)
            return;
    strcpy(e->names[e->count++], full);
}

/* With no remote name, the network itself; under it, the domains; under a domain, its computers
   as "\\NAME"; a computer holds nothing. */
int WNetOpenEnumA(uint32_t scope, uint32_t type, uint32_t usage, const NETRESOURCEA *resource, int32_t *handle)
{
    const char *container = resource ? resource->remote_name : NULL;
    struct enumeration *e = NULL;
    int known = 0;
    if (!load())
        return 1222; /* ERROR_NO_NETWORK */
    for (int h = 0; h < MAX_ENUMERATIONS && !e; h++)
        if (!enumerations[h].used)
            e = &enumerations[h];
    if (!e)
        return 8; /* ERROR_NOT_ENOUGH_MEMORY */
    memset(e, 0, sizeof *e);
    if (!container) {
        e->display_type = 6; /* RESOURCEDISPLAYTYPE_NETWORK */
        add_name(e, "", NETWORK_PROVIDER);
        known = 1;
    } else if (strcasecmp(container, NETWORK_PROVIDER) == 0) {
        e->display_type = 1; /* RESOURCEDISPLAYTYPE_DOMAIN */
        for (int i = 0; i < account_count; i++)
            add_name(e, "", accounts[i].domain);
        known = 1;
    } else {
        e->display_type = 2; /* RESOURCEDISPLAYTYPE_SERVER */
        for (int i = 0; i < account_count; i++) {
            if (strcasecmp(accounts[i].domain, container) == 0) {
                add_name(e, "\\\\", accounts[i].computer);
                known = 1;
            } else if (strcasecmp(accounts[i].computer, skip_backslashes(container)) == 0) {
                known = 1;
            }
        }
    }
    if (!known)
        return 53; /* ERROR_BAD_NETPATH */
    e->used = 1;
    *handle = (int32_t)(e - enumerations) + 1;
    return 0;
}

/* Fills the buffer with as many entries as fit and are asked for (a count of -1 asks for all):
   NETRESOURCE records back to back at its start, their strings after them. */
int WNetEnumResourceA(int32_t handle, uint32_t *count, void *buffer, uint32_t *buffer_size)
{
    struct enumeration *e = handle > 0 && handle <= MAX_ENUMERATIONS ? &enumerations[handle - 1] : NULL;
    size_t strings = 0;
    uint32_t n = 0;
    char *text;
    if (!e || !e->used)
        return 6; /* ERROR_INVALID_HANDLE */
    if (e->next >= e->count) {
        *count = 0;
        return 259; /* ERROR_NO_MORE_ITEMS */
    }
    while (e->next + n < (uint32_t)e->count && n < *count) {
        size_t more = strlen(e->names[e->next + n]) + sizeof NETWORK_PROVIDER + 1;
        if ((n + 1) * sizeof(NETRESOURCEA) + strings + more > *buffer_size)
            break;
        strings += more;
        n++;
    }
    if (n == 0) {
        *buffer_size = sizeof(NETRESOURCEA) + strlen(e->names[e->next]) + sizeof NETWORK_PROVIDER + 1;
        return 234; /* ERROR_MORE_DATA */
    }
    text = (char *)buffer + n * sizeof(NETRESOURCEA);
    for (uint32_t i = 0; i < n; i++) {
        NETRESOURCEA *r = (NETRESOURCEA *)buffer + i;
        memset(r, 0, sizeof *r);
        r->scope = 2;  /* RESOURCE_GLOBALNET */
        r->usage = 2;  /* RESOURCEUSAGE_CONTAINER */
        r->display_type = e->display_type;
        r->remote_name = strcpy(text, e->names[e->next + i]);
        text += strlen(text) + 1;
        r->provider = strcpy(text, NETWORK_PROVIDER);
        text += sizeof NETWORK_PROVIDER;
    }
    e->next += n;
    *count = n;
    return 0;
}

int WNetCloseEnum(int32_t handle)
{
    if (handle <= 0 || handle > MAX_ENUMERATIONS || !enumerations[handle - 1].used)
        return 6;
    enumerations[handle - 1].used = 0;
    return 0;
}
