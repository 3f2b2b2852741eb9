/* Stand-in for the CNC maker's FOCAS Ethernet library (FWLIB32.dll), built by gcc as libFWLIB32.so.
   Exports the calls that 005 FanucBackup makes through 006 FanucDLLWrap's declarations. The one CNC that
   answers and its macro variables are a text file, FWLIB_STANDIN_FILE (default fwlib_cnc.txt), read on
   every call and rewritten by cnc_wrmacro:
       address <host> <port>   the CNC; a connection to any other address or port is refused (-16)
       paths <n>               number of paths (default 1)
       <number> [<value>]      a macro variable, e.g. "100 12.5"; no value: empty
   Lines starting with # are comments. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

typedef struct { short datano; short dummy; int mcr_val; short dec_val; } ODBM;

static char handles[256];

static const char *data_file(void)
{
    const char *path = getenv("FWLIB_STANDIN_FILE");
    return path && *path ? path : "fwlib_cnc.txt";
}

static char *load(void)
{
    FILE *f = fopen(data_file(), "rb");
    if (!f) return NULL;
    fseek(f, 0, SEEK_END);
    long size = ftell(f);
    fseek(f, 0, SEEK_SET);
    char *text = calloc(size + 1, 1);
    if (fread(text, 1, size, f) != (size_t)size) text[0] = '\0';
    fclose(f);
    return text;
}

/* Cuts the line at *rest and moves *rest to the next one; NULL after the last line. */
static char *next_line(char **rest)
{
    char *line = *rest;
    if (!line || !*line) return NULL;
    char *end = strchr(line, '\n');
    if (end) *end++ = '\0';
    *rest = end;
    return line;
}

static int valid(unsigned short h) { return h > 0 && h < 256 && handles[h]; }

short cnc_allclibhndl3(const char *ip, unsigned short port, int timeout, unsigned short *h)
{
    char *text = load(), *rest = text, *line, host[256];
    unsigned cnc_port;
    int found = 0;
    while ((line = next_line(&rest)))
        if (sscanf(line, "address %255s %u", host, &cnc_port) == 2 && !strcmp(host, ip) && cnc_port == port) found = 1;
    free(text);
    if (!found) return -16;
    for (unsigned short i = 1; i < 256; i++)
        if (!handles[i]) { handles[i] = 1; *h = i; return 0; }
    return -8;
}

short cnc_freelibhndl(unsigned short h)
{
    if (!valid(h)) return -8;
    handles[h] = 0;
    return 0;
}

short cnc_setmactype(unsigned short h, short macro_type) { return valid(h) ? 0 : -8; }

short cnc_setpath(unsigned short h, short path_no)
{
    if (!valid(h)) return -8;
    char *text = load(), *rest = text, *line;
    int paths = 1;
    while ((line = next_line(&rest))) sscanf(line, "paths %d", &paths);
    free(text);
    return path_no >= 1 && path_no <= paths ? 0 : 3;
}

short cnc_rdmacro(unsigned short h, short number, short length, ODBM *macro)
{
    if (!valid(h)) return -8;
    char *text = load(), *rest = text, *line;
    macro->datano = number;
    macro->dummy = 0;
    macro->mcr_val = 0;
    macro->dec_val = -1;
    while ((line = next_line(&rest))) {
        char *p;
        if (strtol(line, &p, 10) != number || p == line) continue;
        while (*p == ' ' || *p == '\t') p++;
        int sign = *p == '-' ? -1 : 1, decimals = -1, digits = 0;
        long value = 0;
        if (*p == '-' || *p == '+') p++;
        for (; (*p >= '0' && *p <= '9') || (*p == '.' && decimals < 0); p++) {
            if (*p == '.') { decimals = 0; continue; }
            value = value * 10 + (*p - '0');
            digits++;
            if (decimals >= 0) decimals++;
        }
        if (digits) {
            macro->mcr_val = (int)(sign * value);
            macro->dec_val = decimals < 0 ? 0 : decimals;
        }
        break;
    }
    free(text);
    return 0;
}

static void write_var(FILE *f, short number, long mcr_val, short dec_val)
{
    if (dec_val < 0) { fprintf(f, "%d\n", number); return; }
    long scale = 1, size = mcr_val < 0 ? -mcr_val : mcr_val;
    for (int i = 0; i < dec_val; i++) scale *= 10;
    if (dec_val == 0) fprintf(f, "%d %ld\n", number, mcr_val);
    else fprintf(f, "%d %s%ld.%0*ld\n", number, mcr_val < 0 ? "-" : "", size / scale, dec_val, size % scale);
}

short cnc_wrmacro(unsigned short h, short number, short length, int mcr_val, short dec_val)
{
    if (!valid(h)) return -8;
    char *text = load(), *rest = text, *line;
    FILE *f = fopen(data_file(), "wb");
    if (!f) { free(text); return -16; }
    char *end;
    int written = 0;
    while ((line = next_line(&rest))) {
        if (!written && strtol(line, &end, 10) == number && end != line) { write_var(f, number, mcr_val, dec_val); written = 1; }
        else fprintf(f, "%s\n", line);
    }
    if (!written) write_var(f, number, mcr_val, dec_val);
    fclose(f);
    free(text);
    return 0;
}
