/*
 * Stand-in for DCamLIBM2.dll, the USB camera library, which is a Windows DLL for a device and
 * can't be had here. It simulates one camera unit so that the program's Declare lines run under
 * Mono: built as libDCamLIBM2.so and found through LD_LIBRARY_PATH. Every call returns nonzero on
 * success and 0 on failure.
 *
 * The unit is plugged in unless the environment variable DCAM_STUB_NOUNIT is set; it is read on
 * every call, so a test or a shell can unplug and replug it.
 */
#include <stdlib.h>

#define DCAM_UNTSTATE_NON 0
#define DCAM_UNTSTATE_UNIT 1
#define DCAM_UNTSTATE_NOUNIT 2
#define DCAM_UNTSTATE_CONNECT 3
#define DCAM_WAITSTATUS_COMPLETED 0

#define SENSOR_WIDTH 640
#define SENSOR_HEIGHT 480
#define SENSOR_BITS 12

/* A capture fills its frame at once, so "capturing" also means the frame is complete. */
static int initialized, opened, capturing;
static int driveMode, gain, offset, binning, modelNumber, triggerPolarity, triggerMode;

static int plugged(void)
{
    return getenv("DCAM_STUB_NOUNIT") == NULL;
}

int DcamInitialize(void)
{
    if (initialized)
        return 0;
    initialized = 1;
    return 1;
}

int DcamUninitialize(void)
{
    if (!initialized)
        return 0;
    initialized = opened = capturing = 0;
    return 1;
}

int DcamOpen(void)
{
    if (!initialized || !plugged())
        return 0;
    opened = 1;
    return 1;
}

int DcamClose(void)
{
    if (!opened)
        return 0;
    opened = capturing = 0;
    return 1;
}

/* Answers at any time: "Connection" while open, "Unit found" while plugged in. */
int DcamGetUnitState(int *pState)
{
    if (opened)
        *pState = plugged() ? DCAM_UNTSTATE_CONNECT : DCAM_UNTSTATE_NOUNIT;
    else
        *pState = plugged() ? DCAM_UNTSTATE_UNIT : DCAM_UNTSTATE_NON;
    return 1;
}

/* Setters keep their value; like every capture member they need an open unit. */
static int keep(int *field, int value)
{
    if (!opened)
        return 0;
    *field = value;
    return 1;
}

int DcamSetDriveMode(int nMode, int nTimeout)
{
    (void)nTimeout;
    return keep(&driveMode, nMode);
}

int DcamSetGain(int nGain) { return keep(&gain, nGain); }
int DcamSetOffset(int nOffset) { return keep(&offset, nOffset); }
int DcamSetBinning(int nBinning) { return keep(&binning, nBinning); }
int DcamSetModelNumber(int nType) { return keep(&modelNumber, nType); }
int DcamSetTriggerPolarity(int nPolarity) { return keep(&triggerPolarity, nPolarity); }
int DcamSetTriggerMode(int nMode) { return keep(&triggerMode, nMode); }

int DcamGetBitPerPixel(int *pBit)
{
    if (!opened)
        return 0;
    *pBit = SENSOR_BITS;
    return 1;
}

int DcamGetImageSize(int *pWidth, int *pHeight)
{
    if (!opened)
        return 0;
    *pWidth = SENSOR_WIDTH;
    *pHeight = SENSOR_HEIGHT;
    return 1;
}

/* Fills at most nBuffSize bytes with 16-bit pixels computed from each pixel's position. */
int DcamCapture(void *pImageBuff, int nBuffSize)
{
    unsigned short *pixel = pImageBuff;
    int count = nBuffSize / 2, i;

    if (!opened || pImageBuff == NULL || nBuffSize <= 0)
        return 0;
    if (count > SENSOR_WIDTH * SENSOR_HEIGHT)
        count = SENSOR_WIDTH * SENSOR_HEIGHT;
    for (i = 0; i < count; i++)
        pixel[i] = (unsigned short)((i % SENSOR_WIDTH * 4 + i / SENSOR_WIDTH * 3 + offset) % (1 << SENSOR_BITS));
    capturing = 1;
    return 1;
}

int DcamWait(int *pStatus, int nTimeout)
{
    (void)nTimeout;
    if (!opened || !capturing)
        return 0;
    *pStatus = DCAM_WAITSTATUS_COMPLETED;
    return 1;
}

int DcamStop(void)
{
    if (!opened)
        return 0;
    capturing = 0;
    return 1;
}
