/* Stand-in for gdi32's SetDeviceGammaRamp and GetDeviceGammaRamp (the display's gamma ramp).
 * The X display here has no gamma ramp, so the ramp (3 x 256 WORDs: red, green, blue) is kept
 * in the file named by STUB_GAMMA_FILE; with no such file the identity ramp is read back. */
#include <stdio.h>
#include <stdlib.h>

#define RAMP_WORDS (3 * 256)

int SetDeviceGammaRamp(int hdc, void *ramp)
{
    const char *path = getenv("STUB_GAMMA_FILE");
    FILE *f;
    size_t n;
    (void)hdc;
    if (path == NULL || ramp == NULL)
        return 0;
    f = fopen(path, "wb");
    if (f == NULL)
        return 0;
    n = fwrite(ramp, sizeof(unsigned short), RAMP_WORDS, f);
    if (fclose(f) != 0 || n != RAMP_WORDS)
        return 0;
    return 1;
}

int GetDeviceGammaRamp(int hdc, void *ramp)
{
    const char *path = getenv("STUB_GAMMA_FILE");
    unsigned short *words = ramp;
    FILE *f = path ? fopen(path, "rb") : NULL;
    int i;
    (void)hdc;
    if (ramp == NULL)
        return 0;
    if (f != NULL) {
        size_t n = fread(words, sizeof(unsigned short), RAMP_WORDS, f);
        fclose(f);
        if (n == RAMP_WORDS)
            return 1;
    }
    for (i = 0; i < RAMP_WORDS; i++)
        words[i] = (unsigned short)((i % 256) * 257);
    return 1;
}
