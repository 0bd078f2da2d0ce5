/*
 * Stand-in for RapFileLib2.dll, the maker's native RAP (GRIB) decoder, which cannot be had.
 * Built as a shared object named RapFileLib2.dll; it decodes with Debian's ecCodes.
 *   Get_TimeIndex_Count: number of messages (time slices) in a RAP file, negative on failure.
 *   Read_RAP_File: writes one message as the CSV that RapFileControl.FileRead_RAP_Data reads.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <eccodes.h>

/* The callers build Windows paths: turn backslashes into slashes. */
static char *unix_path(const char *path)
{
    char *p, *s = strdup(path ? path : "");
    for (p = s; s && *p; p++)
        if (*p == '\\') *p = '/';
    return s;
}

int Get_TimeIndex_Count(char *aInFile)
{
    int count = 0;
    char *path = unix_path(aInFile);
    FILE *in = fopen(path, "rb");
    free(path);
    if (!in) return -1;
    if (codes_count_in_file(NULL, in, &count) != 0) count = -2;
    fclose(in);
    return count;
}

int Read_RAP_File(char *aCommand, char *aInFile, char *aOutFile, int aHourIndex)
{
    int err = 0, index = 0, ret = -3;
    long ni = 0, nj = 0, jpos = 0, vdate = 0, vtime = 0, i, j, row;
    double lat1, lon1, di, dj, missing = 9999, *values = NULL;
    size_t n = 0;
    codes_handle *h = NULL;
    FILE *in, *out;
    char *path = unix_path(aInFile);

    (void)aCommand;
    in = fopen(path, "rb");
    free(path);
    if (!in) return -1;
    while ((h = codes_handle_new_from_file(NULL, in, PRODUCT_GRIB, &err)) != NULL && index < aHourIndex) {
        codes_handle_delete(h);
        index++;
    }
    fclose(in);
    if (!h || aHourIndex < 0) {
        if (h) codes_handle_delete(h);
        return -2;
    }

    if (codes_get_long(h, "Ni", &ni) || codes_get_long(h, "Nj", &nj) ||
        codes_get_double(h, "latitudeOfFirstGridPointInDegrees", &lat1) ||
        codes_get_double(h, "longitudeOfFirstGridPointInDegrees", &lon1) ||
        codes_get_double(h, "iDirectionIncrementInDegrees", &di) ||
        codes_get_double(h, "jDirectionIncrementInDegrees", &dj) ||
        codes_get_long(h, "jScansPositively", &jpos) ||
        codes_get_long(h, "validityDate", &vdate) || codes_get_long(h, "validityTime", &vtime) ||
        codes_get_size(h, "values", &n) || n != (size_t)(ni * nj))
        goto done;
    codes_get_double(h, "missingValue", &missing);
    values = malloc(n * sizeof(double));
    if (!values || codes_get_double_array(h, "values", values, &n)) goto done;

    /* Rows run north to south: a south-first grid is read from its last row. */
    if (jpos) lat1 += dj * (nj - 1);
    path = unix_path(aOutFile);
    out = fopen(path, "w");
    free(path);
    if (!out) goto done;
    fprintf(out, "%04ld/%02ld/%02ld %02ld:%02ld:00,0\n", vdate / 10000, vdate / 100 % 100, vdate % 100,
            vtime / 100, vtime % 100);
    fprintf(out, "Latitude,%.6f\nStep,%.6f\nCount,%ld\n", lat1, -dj, nj);
    fprintf(out, "Longitude,%.6f\nStep,%.6f\nCount,%ld\n", lon1, di, ni);
    for (i = 0; i < ni; i++) fprintf(out, ",%.6f", lon1 + di * i);
    fputc('\n', out);
    for (j = 0; j < nj; j++) {
        row = jpos ? nj - 1 - j : j;
        fprintf(out, "%.6f", lat1 - dj * j);
        for (i = 0; i < ni; i++) {
            double v = values[row * ni + i];
            if (v == missing) fputs(",-1", out);
            else fprintf(out, ",%.6g", v);
        }
        fputc('\n', out);
    }
    fclose(out);
    ret = 0;
done:
    free(values);
    codes_handle_delete(h);
    return ret;
}
