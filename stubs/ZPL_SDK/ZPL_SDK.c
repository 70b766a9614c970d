/*
 * Stand-in for the printer maker's native library ZPL_SDK.dll, which cannot be had here.
 * It exports only the functions that DemoPrinter.vb and the demo's zpl_dll class call, and
 * turns each into the ZPL II command it stands for. The printer is a file: "USB" appends to
 * the file named by ZPL_SDK_USB, and the printer's replies are read from ZPL_SDK_USB_REPLY.
 * Build: gcc -shared -fPIC -o libZPL_SDK.so ZPL_SDK.c
 */
#include <stdarg.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define E_SUCCESS 0
#define E_INVALID_PARAMETER -1
#define E_PORT_NOT_OPEN -2
#define E_NO_REPLY -3
#define E_BAD_FILE -4

typedef struct {
    char *model;
    FILE *port;
    FILE *reply;
} Printer;

/* Sends one formatted command to the printer, at once. */
static int send(Printer *p, const char *format, ...)
{
    va_list args;
    if (!p) return E_INVALID_PARAMETER;
    if (!p->port) return E_PORT_NOT_OPEN;
    va_start(args, format);
    vfprintf(p->port, format, args);
    va_end(args);
    return fflush(p->port) == 0 ? E_SUCCESS : E_PORT_NOT_OPEN;
}

/* ZPL's orientation letter for 0..3. */
static char letter(int orientation)
{
    return orientation >= 0 && orientation <= 3 ? "NRIB"[orientation] : 'N';
}

/* Takes one reply line, at most 127 bytes, into line (128 bytes). */
static int read_line(Printer *p, char *line)
{
    int n = 0, c = 0;
    if (!p->reply) return E_NO_REPLY;
    while (n < 127 && c != '\n' && (c = fgetc(p->reply)) != EOF)
        line[n++] = (char)c;
    line[n] = '\0';
    return n > 0 ? E_SUCCESS : E_NO_REPLY;
}

/* Sends command, then copies one reply line into out. */
static int query(Printer *p, const char *command, unsigned char *out)
{
    char line[128];
    int ret = send(p, "%s", command);
    if (ret == E_SUCCESS) ret = read_line(p, line);
    if (ret == E_SUCCESS) memcpy(out, line, strlen(line) + 1);
    return ret;
}

int PrinterCreator(void **printer, const char *model)
{
    Printer *p;
    if (!printer || !model || !*model) return E_INVALID_PARAMETER;
    p = calloc(1, sizeof(Printer));
    if (!p) return E_INVALID_PARAMETER;
    p->model = strdup(model);
    *printer = p;
    return E_SUCCESS;
}

int PortClose(void *printer)
{
    Printer *p = printer;
    if (!p) return E_INVALID_PARAMETER;
    if (!p->port) return E_PORT_NOT_OPEN;
    fclose(p->port);
    if (p->reply) fclose(p->reply);
    p->port = p->reply = NULL;
    return E_SUCCESS;
}

int PrinterDestroy(void *printer)
{
    Printer *p = printer;
    if (!p) return E_INVALID_PARAMETER;
    if (p->port) PortClose(p);
    free(p->model);
    free(p);
    return E_SUCCESS;
}

int PortOpen(void *printer, const char *ioSetting)
{
    Printer *p = printer;
    const char *usb = getenv("ZPL_SDK_USB"), *reply = getenv("ZPL_SDK_USB_REPLY");
    if (!p || !ioSetting || strcmp(ioSetting, "USB") != 0 || !usb) return E_INVALID_PARAMETER;
    if (p->port) PortClose(p);
    p->port = fopen(usb, "ab");
    if (!p->port) return E_PORT_NOT_OPEN;
    p->reply = reply ? fopen(reply, "rb") : NULL;
    return E_SUCCESS;
}

int WriteData(void *printer, const unsigned char *data, int writeNum)
{
    Printer *p = printer;
    if (!p || !data || writeNum < 0) return E_INVALID_PARAMETER;
    if (!p->port) return E_PORT_NOT_OPEN;
    fwrite(data, 1, writeNum, p->port);
    return fflush(p->port) == 0 ? E_SUCCESS : E_PORT_NOT_OPEN;
}

int ReadData(void *printer, unsigned char *data, int readNum, int *preadedNum)
{
    Printer *p = printer;
    if (!p || !preadedNum || readNum < 0 || (readNum > 0 && !data)) return E_INVALID_PARAMETER;
    if (!p->port) return E_PORT_NOT_OPEN;
    *preadedNum = p->reply && readNum > 0 ? (int)fread(data, 1, readNum, p->reply) : 0;
    return E_SUCCESS;
}

int DirectIO(void *printer, const unsigned char *writeData, int writeNum, unsigned char *readData, int readNum, int *preadedNum)
{
    int ret = WriteData(printer, writeData, writeNum);
    return ret == E_SUCCESS ? ReadData(printer, readData, readNum, preadedNum) : ret;
}

int ZPL_StartFormat(void *printer) { return send(printer, "^XA"); }

int ZPL_EndFormat(void *printer) { return send(printer, "^XZ"); }

int ZPL_SetChangeFontEncoding(void *printer, int encodetype) { return send(printer, "^CI%d", encodetype); }

int ZPL_Text(void *printer, int xPos, int yPos, int fontNum, int orientation, int fontWidth, int fontHeight, const char *text)
{
    if (!text || fontNum < 0 || fontNum > 35) return E_INVALID_PARAMETER;
    return send(printer, "^FO%d,%d^A%c%c,%d,%d^FD%s^FS", xPos, yPos,
                "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"[fontNum], letter(orientation), fontHeight, fontWidth, text);
}

int ZPL_ScalableFontText(void *printer, int xPos, int yPos, char fontName, int orientation, int fontWidth, int fontHeight, const char *text)
{
    if (!text) return E_INVALID_PARAMETER;
    return send(printer, "^FO%d,%d^A%c%c,%d,%d^FD%s^FS", xPos, yPos, fontName, (char)orientation, fontHeight, fontWidth, text);
}

int ZPL_BarCode39(void *printer, int xPos, int yPos, int orientation, int moduleWidth, int codeHeight, char line, char lineAboveCode, char digit, const char *text)
{
    if (!text) return E_INVALID_PARAMETER;
    return send(printer, "^FO%d,%d^BY%d^B3%c,%c,%d,%c,%c^FD%s^FS", xPos, yPos, moduleWidth,
                letter(orientation), digit, codeHeight, line, lineAboveCode, text);
}

int ZPL_Pdf417(void *printer, int xPos, int yPos, int orientation, int moduleWidth, int codeHeight, int securityLevel, int column, int rows, char truncate, const char *text)
{
    if (!text) return E_INVALID_PARAMETER;
    return send(printer, "^FO%d,%d^BY%d^B7%c,%d,%d,%d,%d,%c^FD%s^FS", xPos, yPos, moduleWidth,
                letter(orientation), codeHeight, securityLevel, column, rows, truncate, text);
}

/* The barcodes whose command takes orientation, height and the two line flags. */
static int upc_family(void *printer, char command, int xPos, int yPos, int orientation, int moduleWidth, int codeHeight, char line, char lineAboveCode, const char *text)
{
    if (!text) return E_INVALID_PARAMETER;
    return send(printer, "^FO%d,%d^BY%d^B%c%c,%d,%c,%c^FD%s^FS", xPos, yPos, moduleWidth, command,
                letter(orientation), codeHeight, line, lineAboveCode, text);
}

int ZPL_CodeEan8(void *printer, int xPos, int yPos, int orientation, int moduleWidth, int codeHeight, char line, char lineAboveCode, const char *text)
{
    return upc_family(printer, '8', xPos, yPos, orientation, moduleWidth, codeHeight, line, lineAboveCode, text);
}

int ZPL_UpceCode(void *printer, int xPos, int yPos, int orientation, int moduleWidth, int codeHeight, char line, char lineAboveCode, const char *text)
{
    return upc_family(printer, '9', xPos, yPos, orientation, moduleWidth, codeHeight, line, lineAboveCode, text);
}

int ZPL_UpcExtensions(void *printer, int xPos, int yPos, int orientation, int moduleWidth, int codeHeight, char line, char lineAboveCode, const char *text)
{
    return upc_family(printer, 'S', xPos, yPos, orientation, moduleWidth, codeHeight, line, lineAboveCode, text);
}

int ZPL_UpcaBarcode(void *printer, int xPos, int yPos, int orientation, int moduleWidth, int codeHeight, char line, char lineAboveCode, char digit, const char *text)
{
    if (!text) return E_INVALID_PARAMETER;
    return send(printer, "^FO%d,%d^BY%d^BU%c,%d,%c,%c,%c^FD%s^FS", xPos, yPos, moduleWidth,
                letter(orientation), codeHeight, line, lineAboveCode, digit, text);
}

int ZPL_QRCode(void *printer, int xPos, int yPos, int orientation, int model, int dpi, char eccLevel, char input, char charMode, const char *text)
{
    if (!text) return E_INVALID_PARAMETER;
    return send(printer, "^FO%d,%d^BQ%c,%d,%d^FD%c%c,%c%s^FS", xPos, yPos, letter(orientation), model, dpi,
                eccLevel, input, charMode, text);
}

int ZPL_GraphicBox(void *printer, int xPos, int yPos, int width, int height, int thickness, int rounding)
{
    return send(printer, "^FO%d,%d^GB%d,%d,%d,B,%d^FS", xPos, yPos, width, height, thickness, rounding);
}

int ZPL_GraphicCircle(void *printer, int xPos, int yPos, int diameter, int thickness)
{
    return send(printer, "^FO%d,%d^GC%d,%d,B^FS", xPos, yPos, diameter, thickness);
}

int ZPL_GraphicDiagonalLine(void *printer, int xPos, int yPos, int width, int height, int thickness, int orientation)
{
    return send(printer, "^FO%d,%d^GD%d,%d,%d,B,%c^FS", xPos, yPos, width, height, thickness, orientation ? 'L' : 'R');
}

int ZPL_GraphicEllipse(void *printer, int xPos, int yPos, int width, int height, int thickness)
{
    return send(printer, "^FO%d,%d^GE%d,%d,%d,B^FS", xPos, yPos, width, height, thickness);
}

int ZPL_GraphicSymbol(void *printer, int xPos, int yPos, int orientation, int width, int height, const char *type)
{
    if (!type) return E_INVALID_PARAMETER;
    return send(printer, "^FO%d,%d^GS%c,%d,%d^FD%s^FS", xPos, yPos, letter(orientation), height, width, type);
}

static unsigned le16(const unsigned char *b) { return b[0] | b[1] << 8; }
static unsigned le32(const unsigned char *b) { return le16(b) | (unsigned)le16(b + 2) << 16; }

/* Whether the pixel at column x of a stored BMP row is dark. */
static int dark(const unsigned char *bmp, const unsigned char *row, int bits, int x)
{
    const unsigned char *bgr = bits == 24 ? row + 3 * x : bmp + 14 + le32(bmp + 14) + 4 * ((row[x / 8] >> (7 - x % 8)) & 1);
    return bgr[0] + bgr[1] + bgr[2] < 3 * 128;
}

int ZPL_PrintImage(void *printer, int xPos, int yPos, const char *imgName)
{
    Printer *p = printer;
    FILE *file;
    unsigned char *bmp;
    long size;
    long stride;
    int width, height, bits, bytes, x, y;
    if (!p || !imgName) return E_INVALID_PARAMETER;
    if (!p->port) return E_PORT_NOT_OPEN;
    file = fopen(imgName, "rb");
    if (!file) return E_BAD_FILE;
    fseek(file, 0, SEEK_END);
    size = ftell(file);
    rewind(file);
    bmp = size > 54 ? malloc(size) : NULL;
    if (!bmp || fread(bmp, 1, size, file) != (size_t)size) size = 0;
    fclose(file);
    width = size ? (int)le32(bmp + 18) : 0;
    height = size ? (int)le32(bmp + 22) : 0;
    bits = size ? (int)le16(bmp + 28) : 0;
    stride = ((long)width * bits + 31) / 32 * 4;
    bytes = (width + 7) / 8;
    if (!size || bmp[0] != 'B' || bmp[1] != 'M' || (bits != 1 && bits != 24) || le32(bmp + 30) != 0
        || width <= 0 || height == 0 || width > 65535 || abs(height) > 65535
        || le32(bmp + 10) + stride * abs(height) > size
        || (bits == 1 && 14 + le32(bmp + 14) + 8 > le32(bmp + 10))) {
        free(bmp);
        return E_BAD_FILE;
    }
    fprintf(p->port, "^FO%d,%d^GFA,%d,%d,%d,", xPos, yPos, bytes * abs(height), bytes * abs(height), bytes);
    for (y = 0; y < abs(height); y++) {
        /* Rows are stored bottom up unless the height is negative. */
        const unsigned char *row = bmp + le32(bmp + 10) + stride * (height > 0 ? height - 1 - y : y);
        for (x = 0; x < width; x += 8) {
            int byte = 0, bit;
            for (bit = 0; bit < 8 && x + bit < width; bit++)
                byte |= dark(bmp, row, bits, x + bit) << (7 - bit);
            fprintf(p->port, "%02X", byte);
        }
    }
    free(bmp);
    return send(p, "^FS");
}

int ZPL_SetDiagnosticsMode(void *printer, int isEnable) { return send(printer, isEnable ? "~JD" : "~JE"); }

int ZPL_SetPrintOrientation(void *printer, int orientation) { return send(printer, orientation ? "^POI" : "^PON"); }

int ZPL_SetPrintWidth(void *printer, int width) { return send(printer, "^PW%d", width); }

int ZPL_SetPrintRate(void *printer, int printSpeed, int slewSpeed, int backfeedSpeed)
{
    return send(printer, "^PR%d,%d,%d", printSpeed, slewSpeed, backfeedSpeed);
}

int ZPL_SetPrintDarkness(void *printer, int darkness) { return send(printer, "~SD%02d", darkness); }

int ZPL_PrintConfigurationLabel(void *printer) { return send(printer, "~WC"); }

int ZPL_SetPrintMode(void *printer, char mode, char prePeelSelect) { return send(printer, "^MM%c,%c", mode, prePeelSelect); }

int ZPL_SetPrintQuantity(void *printer, int totalQuantity, int pauseAndCutValue, int replicatesOfEachSerialNumber, char overridePauseCount)
{
    return send(printer, "^PQ%d,%d,%d,%c", totalQuantity, pauseAndCutValue, replicatesOfEachSerialNumber, overridePauseCount);
}

int ZPL_Cutter(void *printer, int partialCutReserveDistance) { return send(printer, "~TA%03d", partialCutReserveDistance); }

int ZPL_RfidWrite(void *printer, char format, int begin, int size, char memoryBlock, const char *text)
{
    if (!text) return E_INVALID_PARAMETER;
    return send(printer, "^RFW,%c,%d,%d,%c^FD%s^FS", format, begin, size, memoryBlock, text);
}

int ZPL_RfidRead(void *printer, char format, int begin, int size, char memoryBlock, const char *headText, const char *tailText)
{
    if (!headText || !tailText) return E_INVALID_PARAMETER;
    return send(printer, "^RFR,%c,%d,%d,%c^FN1^FS^HV1,,%s,%s^FS", format, begin, size, memoryBlock, headText, tailText);
}

int ZPL_RfidReadEmpty(void *printer) { return send(printer, "^RFR^FS"); }

int ZPL_RfidCalibration(void *printer) { return send(printer, "^HR"); }

int ZPL_RfidCorrectXpdnrPosition(void *printer, const char *pStartStr, const char *pEndStr, const char *pStartPosition, const char *pEndPosition, char model)
{
    if (!pStartStr || !pEndStr || !pStartPosition || !pEndPosition) return E_INVALID_PARAMETER;
    return send(printer, "^HR%s,%s,%s,%s,%c", pStartStr, pEndStr, pStartPosition, pEndPosition, model);
}

int ZPL_RfidReturnHostDatalog(void *printer) { return send(printer, "~HL"); }

int ZPL_RfidDefineDataStruct(void *printer, int nTotalNum, const int *pPartitionSize, int nPartitionLenth)
{
    int i, ret;
    if (nPartitionLenth < 0 || (nPartitionLenth > 0 && !pPartitionSize)) return E_INVALID_PARAMETER;
    ret = send(printer, "^RB%d", nTotalNum);
    for (i = 0; i < nPartitionLenth && ret == E_SUCCESS; i++)
        ret = send(printer, ",%d", pPartitionSize[i]);
    return ret;
}

int ZPL_RfidRetryCount(void *printer, int nRetryCount) { return send(printer, "^RR%d", nRetryCount); }

int ZPL_RfidSetParameters(void *printer, int nTagNum, int nErrorAct) { return send(printer, "^RS%d,,,,%c", nTagNum, (char)nErrorAct); }

int ZPL_RfidSetPowerLevel(void *printer, int nReadPower, int nWritePower, int nAntennaType)
{
    return send(printer, "^RW%c,%c,%d", (char)nReadPower, (char)nWritePower, nAntennaType);
}

int ZPL_RfidSetLockTagAndPassword(void *printer, const char *password, int nMemoryBlock, char locktype)
{
    if (!password) return E_INVALID_PARAMETER;
    return send(printer, "^RZ%s,%c,%c", password, (char)nMemoryBlock, locktype);
}

int ZPL_RfidReadChipSerialization(void *printer) { return send(printer, "^RU"); }

int ZPL_GetPrinterFirmwareVersion(void *printer, unsigned char *bVersion)
{
    return bVersion ? query(printer, "~HI", bVersion) : E_INVALID_PARAMETER;
}

int ZPL_GetPrinterFonts(void *printer, unsigned char *bFonts)
{
    return bFonts ? query(printer, "^HW*:*.FNT", bFonts) : E_INVALID_PARAMETER;
}

int ZPL_GetPrinterStatus(void *printer, int *status)
{
    char line[128];
    const char *paperOut, *pause;
    int ret = status ? query(printer, "~HS", (unsigned char *)line) : E_INVALID_PARAMETER;
    if (ret != E_SUCCESS) return ret;
    paperOut = strchr(line, ',');
    pause = paperOut ? strchr(paperOut + 1, ',') : NULL;
    *status = (paperOut && atoi(paperOut + 1) == 1 ? 1 : 0) | (pause && atoi(pause + 1) == 1 ? 2 : 0);
    return E_SUCCESS;
}
