/* Stand-in for Windows' Gdi32.dll, which these machines lack: only CreateRoundRectRgn and
 * DeleteObject, the functions Mesa imports. It builds the real region with libgdiplus's flat API
 * and returns the libgdiplus region pointer, which Mono's Region.FromHrgn copies as the HRGN.
 * Built as libGdi32.so beside MisControles.dll, where Mono finds it for DllImport "Gdi32.dll". */

typedef struct GpPath GpPath;
typedef struct GpRegion GpRegion;

int GdipCreatePath(int fillMode, GpPath **path);
int GdipAddPathRectangleI(GpPath *path, int x, int y, int width, int height);
int GdipAddPathArcI(GpPath *path, int x, int y, int width, int height, float startAngle, float sweepAngle);
int GdipClosePathFigure(GpPath *path);
int GdipCreateRegionPath(GpPath *path, GpRegion **region);
int GdipDeletePath(GpPath *path);
int GdipDeleteRegion(GpRegion *region);

/* A rectangle with corners rounded by an ellipse of ellipseWidth x ellipseHeight: 0 gives a plain
 * rectangle, the full width and height an ellipse. */
GpRegion *CreateRoundRectRgn(int left, int top, int right, int bottom, int ellipseWidth, int ellipseHeight)
{
    int width = right - left, height = bottom - top;
    GpPath *path = 0;
    GpRegion *region = 0;

    if (ellipseWidth > width) ellipseWidth = width;
    if (ellipseHeight > height) ellipseHeight = height;

    GdipCreatePath(0, &path);
    if (ellipseWidth <= 0 || ellipseHeight <= 0) {
        GdipAddPathRectangleI(path, left, top, width, height);
    } else {
        GdipAddPathArcI(path, left, top, ellipseWidth, ellipseHeight, 180, 90);
        GdipAddPathArcI(path, right - ellipseWidth, top, ellipseWidth, ellipseHeight, 270, 90);
        GdipAddPathArcI(path, right - ellipseWidth, bottom - ellipseHeight, ellipseWidth, ellipseHeight, 0, 90);
        GdipAddPathArcI(path, left, bottom - ellipseHeight, ellipseWidth, ellipseHeight, 90, 90);
        GdipClosePathFigure(path);
    }
    GdipCreateRegionPath(path, &region);
    GdipDeletePath(path);
    return region;
}

/* The only objects this stand-in hands out are regions, so deleting an object frees its region.
 * Nonzero, as in Gdi32, tells that it was deleted. */
int DeleteObject(GpRegion *object)
{
    return GdipDeleteRegion(object) == 0;
}
