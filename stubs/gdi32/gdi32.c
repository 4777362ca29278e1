/* Stand-in for GDI's SetDIBitsToDevice (gdi32.dll), which libgdiplus lacks. Under Mono the HDC
 * that Graphics.GetHdc() gives is libgdiplus's Graphics, busy until ReleaseHdc: the DIB's rows are
 * copied top row first into a libgdiplus bitmap, the Graphics is released for the drawing and
 * taken again for the caller's ReleaseHdc. It draws 32-bit DIBs, as FreeImage gives for DDS files. */
#include <stdint.h>
#include <stdlib.h>
#include <string.h>

typedef struct {
    uint32_t biSize;
    int32_t biWidth, biHeight;
    uint16_t biPlanes, biBitCount;
} BITMAPINFOHEADER;

int GdipCreateBitmapFromScan0(int width, int height, int stride, int format, void *scan0, void **bitmap);
int GdipDrawImagePointRectI(void *graphics, void *image, int x, int y, int srcx, int srcy, int srcwidth, int srcheight, int unit);
int GdipDisposeImage(void *image);
int GdipReleaseDC(void *graphics, void *hdc);
int GdipGetDC(void *graphics, void **hdc);

#define PixelFormat32bppRGB 0x00022009
#define UnitPixel 2

int SetDIBitsToDevice(void *hdc, int x, int y, int dx, int dy, int srcx, int srcy, int scan, int lines,
                      const uint8_t *bits, const BITMAPINFOHEADER *info, int usage)
{
    int width = info->biWidth, height = abs(info->biHeight), stride = width * 4;
    void *bitmap = NULL, *dc = NULL;
    if (info->biBitCount != 32)
        return 0;
    uint8_t *rows = malloc((size_t)stride * height);
    for (int row = 0; row < height; row++)
        memcpy(rows + (size_t)row * stride,
               bits + (size_t)(info->biHeight > 0 ? height - 1 - row : row) * stride, stride);
    int status = GdipCreateBitmapFromScan0(width, height, stride, PixelFormat32bppRGB, rows, &bitmap);
    if (status == 0) {
        GdipReleaseDC(hdc, hdc);
        status = GdipDrawImagePointRectI(hdc, bitmap, x, y, srcx, srcy, dx, dy, UnitPixel);
        GdipGetDC(hdc, &dc);
        GdipDisposeImage(bitmap);
    }
    free(rows);
    return status == 0 ? lines : 0;
}
