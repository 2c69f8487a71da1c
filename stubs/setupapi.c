/* Stand-in for Windows' setupapi.dll, built with gcc as libsetupapi.so beside ixnovan.exe, where Mono finds
   it for PrinterTools' DllImport("setupapi.dll"). Only SetupCopyOEMInf: it copies the INF into inf/oemN.inf
   under the folder that stands for C:\Windows ($WINDIR, else windows/ under the temp folder). */
#include <errno.h>
#include <stdio.h>
#include <stdlib.h>
#include <sys/stat.h>
#include <unistd.h>

/* The marshalled strings are UTF-16; the file system takes UTF-8. */
static void to_utf8(const unsigned short *s, char *o, size_t n)
{
    size_t k = 0;
    for (; *s && k + 5 < n; s++) {
        unsigned c = *s;
        if (c >= 0xD800 && c < 0xDC00 && s[1] >= 0xDC00 && s[1] < 0xE000)
            c = 0x10000 + ((c - 0xD800) << 10) + (*++s - 0xDC00);
        if (c < 0x80) {
            o[k++] = c;
        } else if (c < 0x800) {
            o[k++] = 0xC0 | c >> 6;
            o[k++] = 0x80 | (c & 63);
        } else if (c < 0x10000) {
            o[k++] = 0xE0 | c >> 12;
            o[k++] = 0x80 | (c >> 6 & 63);
            o[k++] = 0x80 | (c & 63);
        } else {
            o[k++] = 0xF0 | c >> 18;
            o[k++] = 0x80 | (c >> 12 & 63);
            o[k++] = 0x80 | (c >> 6 & 63);
            o[k++] = 0x80 | (c & 63);
        }
    }
    o[k] = 0;
}

int SetupCopyOEMInf(const unsigned short *source, const unsigned short *mediaLocation, int mediaType,
                    int copyStyle, unsigned short *destination, int destinationSize, int *requiredSize,
                    unsigned short **destinationComponent)
{
    char src[4096], win[4096], inf[4200], oem[4300], buf[8192];
    const char *windir = getenv("WINDIR"), *tmp = getenv("TMPDIR");
    FILE *in, *out;
    size_t n;
    int i = 0;

    to_utf8(source, src, sizeof src);
    in = fopen(src, "rb");
    if (!in) {
        errno = 2; /* ERROR_FILE_NOT_FOUND */
        return 0;
    }
    if (windir)
        snprintf(win, sizeof win, "%s", windir);
    else
        snprintf(win, sizeof win, "%s/windows", tmp ? tmp : "/tmp");
    snprintf(inf, sizeof inf, "%s/inf", win);
    mkdir(win, 0755);
    mkdir(inf, 0755);
    do
        snprintf(oem, sizeof oem, "%s/oem%d.inf", inf, i++);
    while (access(oem, F_OK) == 0);
    out = fopen(oem, "wb");
    if (!out) {
        fclose(in);
        return 0;
    }
    while ((n = fread(buf, 1, sizeof buf, in)) > 0)
        fwrite(buf, 1, n, out);
    fclose(in);
    fclose(out);
    return 1;
}
