/* STAND-IN: coredll, the Windows CE system library. Mono loads it as libcoredll.so from beside
 * the exe for frmSoftwareUpdate. LocalAlloc and LocalFree allocate and free for real;
 * ShellExecuteEx, which on the handheld installs the downloaded CAB, writes the path it was asked
 * to open (lpFile, UTF-16) to standard output and returns success. */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>

#define LMEM_ZEROINIT 0x40

typedef struct {
    uint32_t cbSize;
    uint32_t fMask;
    void *hwnd;
    void *lpVerb;
    const uint16_t *lpFile;
    void *lpParameters;
    void *lpDirectory;
    int32_t nShow;
    void *hInstApp;
    void *lpIDList;
    void *lpClass;
    void *hkeyClass;
    uint32_t dwHotKey;
    void *hIcon;
    void *hProcess;
} SHELLEXECUTEINFO;

void *LocalAlloc(int32_t flags, int32_t size)
{
    return (flags & LMEM_ZEROINIT) ? calloc(1, (size_t)size) : malloc((size_t)size);
}

void LocalFree(void *ptr)
{
    free(ptr);
}

/* Writes one UTF-16 code unit sequence as UTF-8. */
static void put_utf8(uint32_t c)
{
    if (c < 0x80) {
        putchar((int)c);
    } else if (c < 0x800) {
        putchar((int)(0xC0 | (c >> 6)));
        putchar((int)(0x80 | (c & 0x3F)));
    } else if (c < 0x10000) {
        putchar((int)(0xE0 | (c >> 12)));
        putchar((int)(0x80 | ((c >> 6) & 0x3F)));
        putchar((int)(0x80 | (c & 0x3F)));
    } else {
        putchar((int)(0xF0 | (c >> 18)));
        putchar((int)(0x80 | ((c >> 12) & 0x3F)));
        putchar((int)(0x80 | ((c >> 6) & 0x3F)));
        putchar((int)(0x80 | (c & 0x3F)));
    }
}

int32_t ShellExecuteEx(SHELLEXECUTEINFO *info)
{
    const uint16_t *p;

    for (p = info->lpFile; p != NULL && *p != 0; p++) {
        uint32_t c = *p;
        if (c >= 0xD800 && c < 0xDC00 && p[1] >= 0xDC00 && p[1] < 0xE000) {
            c = 0x10000 + ((c - 0xD800) << 10) + (p[1] - 0xDC00);
            p++;
        }
        put_utf8(c);
    }
    putchar('\n');
    fflush(stdout);
    return 1;
}
