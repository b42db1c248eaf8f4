/*
 * Stand-in for DrawUpDataFileC5.dll, the robot maker's native Windows converter that
 * 004_C5BinConverterHost P/Invokes (ConvertFile, stdcall, ANSI). The real DLL can't be had.
 * This one does the plain part of the job as its caller sees it: it reads the .c5bin and writes
 * the controller program file BDC40\J-7C.RBT into the output folder, holding the bulk data as it
 * was read, so frmC5BinConverter.HasExistingOutputData and frmFacilitiesRegistration find it.
 * Returns 0 on success, 1 when the input can't be read, 2 when the output can't be written.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>

#define OUT_DIR "BDC40"
#define OUT_FILE "J-7C.RBT"

int ConvertFile(const char *strFile, const char *strFolder)
{
    FILE *in, *out;
    char path[4096];
    char buf[65536];
    size_t n;

    if (strFile == NULL || strFolder == NULL)
        return 1;
    in = fopen(strFile, "rb");
    if (in == NULL)
        return 1;

    snprintf(path, sizeof(path), "%s/%s", strFolder, OUT_DIR);
    mkdir(path, 0777);
    snprintf(path, sizeof(path), "%s/%s/%s", strFolder, OUT_DIR, OUT_FILE);
    out = fopen(path, "wb");
    if (out == NULL) {
        fclose(in);
        return 2;
    }
    while ((n = fread(buf, 1, sizeof(buf), in)) > 0) {
        if (fwrite(buf, 1, n, out) != n) {
            fclose(in);
            fclose(out);
            return 2;
        }
    }
    if (ferror(in)) {
        fclose(in);
        fclose(out);
        return 1;
    }
    fclose(in);
    return fclose(out) == 0 ? 0 : 2;
}
