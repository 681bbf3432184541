/* Stand-in for the two voice DLLs of part 004 (tbChatWebPage.temp: Aud2Wav,
 * tbChatWebPageEx.temp: SilkToWav), which are outside Windows libraries. It decodes nothing:
 * it writes a valid 16-bit mono PCM WAV file at the target whose samples are the source's bytes,
 * and fails (returns non-zero) when the source cannot be read or the target cannot be written. */
#include <stdio.h>
#include <stdlib.h>
#include <stdint.h>

static void put32(unsigned char *p, uint32_t v) { p[0] = v; p[1] = v >> 8; p[2] = v >> 16; p[3] = v >> 24; }
static void put16(unsigned char *p, uint16_t v) { p[0] = v; p[1] = v >> 8; }

static int bytes_to_wav(const char *src, const char *dst)
{
    FILE *in = src ? fopen(src, "rb") : NULL;
    if (!in) return 1;
    fseek(in, 0, SEEK_END);
    long n = ftell(in);
    fseek(in, 0, SEEK_SET);
    uint32_t size = (uint32_t)(n + (n & 1));
    unsigned char *data = calloc(size ? size : 1, 1);
    if (!data || fread(data, 1, n, in) != (size_t)n) { fclose(in); free(data); return 2; }
    fclose(in);

    unsigned char h[44] = "RIFF....WAVEfmt ";
    put32(h + 4, 36 + size);
    put32(h + 16, 16);
    put16(h + 20, 1);          /* PCM */
    put16(h + 22, 1);          /* mono */
    put32(h + 24, 16000);      /* sample rate */
    put32(h + 28, 32000);      /* byte rate */
    put16(h + 32, 2);          /* block align */
    put16(h + 34, 16);         /* bits per sample */
    h[36] = 'd'; h[37] = 'a'; h[38] = 't'; h[39] = 'a';
    put32(h + 40, size);

    FILE *out = dst ? fopen(dst, "wb") : NULL;
    int rc = 3;
    if (out) {
        rc = (fwrite(h, 1, 44, out) == 44 && fwrite(data, 1, size, out) == size) ? 0 : 4;
        if (fclose(out) != 0) rc = 4;
    }
    free(data);
    return rc;
}

int SilkToWav(const char *silkfilename, const char *wavfilename)
{
    return bytes_to_wav(silkfilename, wavfilename);
}

int Aud2Wav(const char *armFile, const char *wavFile, const char *key)
{
    (void)key;
    return bytes_to_wav(armFile, wavFile);
}
