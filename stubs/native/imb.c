/* Stands in for the native Intelligent Mail encoder (MidaDexNativeFontEncoder.dll / ...64.dll), encoding with libzint.
   One Universal-font character per bar: F = full, A = ascender, D = descender, T = tracker. */
#include <stdio.h>
#include <string.h>
#include <zint.h>

static int bit(struct zint_symbol *s, int row, int col) { return (s->encoded_data[row][col >> 3] >> (col & 7)) & 1; }

long long MidaDex_Universal_OneCode(const char *d2e, char *out, long long *iSize)
{
    struct zint_symbol *s = ZBarcode_Create();
    int n = 0, i;
    char routed[64];
    /* Digits 21 on are the routing code, which libzint takes only after a dash. */
    if (strlen(d2e) > 20 && !strchr(d2e, '-')) {
        snprintf(routed, sizeof routed, "%.20s-%s", d2e, d2e + 20);
        d2e = routed;
    }
    s->symbology = BARCODE_USPS_IMAIL;
    if (strlen(out) >= 65 && ZBarcode_Encode(s, (const unsigned char *) d2e, (int) strlen(d2e)) < ZINT_ERROR)
        for (i = 0; i < s->width && n < 65; i += 2)
            out[n++] = "TDAF"[bit(s, 0, i) * 2 + bit(s, 2, i)];
    ZBarcode_Delete(s);
    *iSize = n;
    return n;
}

long long MidaDex_Universal_OneCode64(const char *d2e, char *out, long long *iSize)
{
    return MidaDex_Universal_OneCode(d2e, out, iSize);
}
