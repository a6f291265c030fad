/*
 * Replacement for DCamImg.dll, the camera's image library, which is a Windows DLL and can't be had
 * here. Only the member the program calls, DcamImgTiffSave, built as libDCamImg.so and found
 * through LD_LIBRARY_PATH. The TIFF format itself is left to libtiff.
 */
#include <stdint.h>
#include <tiffio.h>

/* Writes a grayscale TIFF of nWidth x nHeight pixels of nBitsPerPixel (8 or 16) bits from pBuffer,
 * nBitsUsed of which carry the value. Nonzero on success, 0 on failure. */
int DcamImgTiffSave(const char *lpszFileName, const void *pBuffer, int nWidth, int nHeight,
                    int nBitsPerPixel, int nBitsUsed)
{
    const unsigned char *row = pBuffer;
    tsize_t rowBytes = (tsize_t)nWidth * (nBitsPerPixel / 8);
    TIFF *tif;
    int y, ok = 1;

    if (lpszFileName == NULL || pBuffer == NULL || nWidth <= 0 || nHeight <= 0 ||
        (nBitsPerPixel != 8 && nBitsPerPixel != 16) || nBitsUsed < 1 || nBitsUsed > nBitsPerPixel)
        return 0;
    tif = TIFFOpen(lpszFileName, "w");
    if (tif == NULL)
        return 0;
    TIFFSetField(tif, TIFFTAG_IMAGEWIDTH, (uint32_t)nWidth);
    TIFFSetField(tif, TIFFTAG_IMAGELENGTH, (uint32_t)nHeight);
    TIFFSetField(tif, TIFFTAG_BITSPERSAMPLE, (uint16_t)nBitsPerPixel);
    TIFFSetField(tif, TIFFTAG_SAMPLESPERPIXEL, (uint16_t)1);
    TIFFSetField(tif, TIFFTAG_PHOTOMETRIC, PHOTOMETRIC_MINISBLACK);
    TIFFSetField(tif, TIFFTAG_PLANARCONFIG, PLANARCONFIG_CONTIG);
    TIFFSetField(tif, TIFFTAG_COMPRESSION, COMPRESSION_NONE);
    TIFFSetField(tif, TIFFTAG_MAXSAMPLEVALUE, (uint16_t)((1u << nBitsUsed) - 1));
    TIFFSetField(tif, TIFFTAG_ROWSPERSTRIP, TIFFDefaultStripSize(tif, 0));
    for (y = 0; y < nHeight && ok; y++, row += rowBytes)
        ok = TIFFWriteScanline(tif, (void *)row, (uint32_t)y, 0) == 1;
    TIFFClose(tif);
    return ok;
}
