/*
 * Stands in for the Windows spooler library (winspool.drv) under Mono: only EnumPrintersW at
 * level 4, which the add-in calls to find a second local printer. It answers with the CUPS
 * queues of this machine (libcups cupsGetDests).
 *
 * The buffer holds the PRINTER_INFO_4W records back to back, then their names as UTF-16
 * strings. Too small a buffer gives FALSE, the needed size in *pcbNeeded and the Windows error
 * ERROR_INSUFFICIENT_BUFFER (122) in errno, where Mono's Marshal.GetLastWin32Error reads it.
 */
#include <errno.h>
#include <stdint.h>
#include <string.h>
#include <cups/cups.h>

#define ERROR_INSUFFICIENT_BUFFER 122
#define ERROR_INVALID_LEVEL 124
#define PRINTER_ENUM_LOCAL 0x2
#define PRINTER_ENUM_CONNECTIONS 0x4
#define PRINTER_ATTRIBUTE_DEFAULT 0x4
#define PRINTER_ATTRIBUTE_LOCAL 0x40

typedef struct {
    uint16_t *pPrinterName;
    uint16_t *pServerName;
    uint32_t Attributes;
} PRINTER_INFO_4W;

/* Converts UTF-8 to UTF-16 (with the closing 0); out may be NULL to count. Returns units. */
static size_t utf8_to_utf16(const char *s, uint16_t *out)
{
    const unsigned char *p = (const unsigned char *)s;
    size_t n = 0;
    while (*p) {
        uint32_t c;
        int extra;
        if (*p < 0x80) { c = *p; extra = 0; }
        else if ((*p & 0xE0) == 0xC0) { c = *p & 0x1F; extra = 1; }
        else if ((*p & 0xF0) == 0xE0) { c = *p & 0x0F; extra = 2; }
        else { c = *p & 0x07; extra = 3; }
        p++;
        while (extra-- > 0 && (*p & 0xC0) == 0x80)
            c = (c << 6) | (*p++ & 0x3F);
        if (c >= 0x10000) {
            c -= 0x10000;
            if (out) { out[n] = 0xD800 | (c >> 10); out[n + 1] = 0xDC00 | (c & 0x3FF); }
            n += 2;
        } else {
            if (out) out[n] = (uint16_t)c;
            n++;
        }
    }
    if (out) out[n] = 0;
    return n + 1;
}

int EnumPrintersW(uint32_t Flags, const uint16_t *Name, uint32_t Level, unsigned char *pPrinterEnum,
                  uint32_t cbBuf, uint32_t *pcbNeeded, uint32_t *pcReturned)
{
    cups_dest_t *dests = NULL;
    int ndests, i, count = 0;
    size_t needed;
    unsigned char *strings;

    (void)Name;
    *pcReturned = 0;
    if (Level != 4) {
        errno = ERROR_INVALID_LEVEL;
        return 0;
    }
    if (!(Flags & (PRINTER_ENUM_LOCAL | PRINTER_ENUM_CONNECTIONS))) {
        *pcbNeeded = 0;
        return 1;
    }

    /* CUPS instances ("queue/instance") are not printers of their own on Windows. */
    ndests = cupsGetDests(&dests);
    needed = 0;
    for (i = 0; i < ndests; i++) {
        if (dests[i].instance)
            continue;
        count++;
        needed += sizeof(PRINTER_INFO_4W) + utf8_to_utf16(dests[i].name, NULL) * sizeof(uint16_t);
    }

    *pcbNeeded = (uint32_t)needed;
    if (pPrinterEnum == NULL || cbBuf < needed) {
        cupsFreeDests(ndests, dests);
        errno = ERROR_INSUFFICIENT_BUFFER;
        return 0;
    }

    strings = pPrinterEnum + count * sizeof(PRINTER_INFO_4W);
    count = 0;
    for (i = 0; i < ndests; i++) {
        PRINTER_INFO_4W *info;
        if (dests[i].instance)
            continue;
        info = (PRINTER_INFO_4W *)(pPrinterEnum + count * sizeof(PRINTER_INFO_4W));
        info->pPrinterName = (uint16_t *)strings;
        info->pServerName = NULL;
        info->Attributes = PRINTER_ATTRIBUTE_LOCAL | (dests[i].is_default ? PRINTER_ATTRIBUTE_DEFAULT : 0);
        strings += utf8_to_utf16(dests[i].name, info->pPrinterName) * sizeof(uint16_t);
        count++;
    }
    cupsFreeDests(ndests, dests);

    *pcReturned = (uint32_t)count;
    return 1;
}
