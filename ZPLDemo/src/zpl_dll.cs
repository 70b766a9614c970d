/*
 * Binds the exports of ZPL_SDK.dll as static P/Invoke methods, each taking the printer handle as
 * its first argument and returning an int result. The marshaller raises no exception for any
 * returned value, so the caller has to read it. PrinterCreator writes the handle through its ref
 * argument, so it must succeed before any other call can be given a valid handle. Strings and char
 * values are converted to ANSI bytes on the way in. Byte and int arrays are pinned, so the library
 * reads and writes managed memory directly.
 */
using System;
using System.Runtime.InteropServices;

namespace ZPLDemo
{
    /// <summary>
    /// The demo's declarations over the printer library, one for each export that Form1 calls.
    /// printer holds the handle that PrinterCreator writes.
    /// </summary>
    public class zpl_dll
    {
        /// <summary>
        /// Plain storage for the handle: every extern is static and none reads this field, so each
        /// call must be passed the value explicitly. The field stays IntPtr.Zero until something
        /// assigns it.
        /// </summary>
        public IntPtr printer;

        /// <summary>
        /// With ref, the library can write the new handle into the caller's variable, and whatever
        /// the variable held on entry is also passed in; model goes as a null-terminated ANSI
        /// string.
        /// </summary>
        [DllImport("ZPL_SDK.dll", EntryPoint = "PrinterCreator", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int PrinterCreator(ref IntPtr printer, string model);

        /// <summary>
        /// Takes the handle by value, so the caller's copy, including the printer field, still
        /// holds the old value afterwards; clearing it is left to the caller.
        /// </summary>
        [DllImport("ZPL_SDK.dll", EntryPoint = "PrinterDestroy", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int PrinterDestroy(IntPtr printer);

        /// <summary>
        /// ioSetting is converted to a null-terminated string in the system ANSI code page, and
        /// characters that code page lacks are replaced rather than sent as they are.
        /// </summary>
        [DllImport("ZPL_SDK.dll", EntryPoint = "PortOpen", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int PortOpen(IntPtr printer, string ioSetting);

        [DllImport("ZPL_SDK.dll", EntryPoint = "PortClose", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int PortClose(IntPtr printer);

        /// <summary>
        /// writeData and readData are pinned byte arrays, so bytes the library writes into readData
        /// show up in the managed array without a copy back. Their lengths are not taken from the
        /// arrays, so writeNum and readNum must not exceed them; for example, a 64-byte readData
        /// allows readNum up to 64. preadedNum is passed by reference so the library can set it.
        /// </summary>
        [DllImport("ZPL_SDK.dll", EntryPoint = "DirectIO", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int DirectIO(IntPtr printer, byte[] writeData, int writeNum, byte[] readData, int readNum, ref int preadedNum);

        /// <summary>
        /// status is passed by reference, so the value the library stores lands in the caller's
        /// int; nothing here interprets it.
        /// </summary>
        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_GetPrinterStatus", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_GetPrinterStatus(IntPtr printer, ref int status);

        /// <summary>
        /// No buffer size is passed, so the caller must allocate bVersion large enough for whatever
        /// the library writes; the bytes come back raw, with no string conversion.
        /// </summary>
        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_GetPrinterFirmwareVersion", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_GetPrinterFirmwareVersion(IntPtr printer, byte[] bVersion);

        /// <summary>
        /// Same contract as the firmware call: bFonts is filled in place, and sizing it is up to
        /// the caller.
        /// </summary>
        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_GetPrinterFonts", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_GetPrinterFonts(IntPtr printer, byte[] bFonts);

        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_StartFormat", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_StartFormat(IntPtr printer);

        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_EndFormat", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_EndFormat(IntPtr printer);

        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_SetChangeFontEncoding", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_SetChangeFontEncoding(IntPtr printer, int encodetype);

        /// <summary>
        /// text becomes a null-terminated ANSI string, so the system code page decides which
        /// characters reach the library; the int arguments pass unchanged.
        /// </summary>
        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_Text", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_Text(IntPtr printer, int xPos, int yPos, int fontNum, int orientation, int fontWidth, int fontHeight, string text);

        /// <summary>
        /// Unlike ZPL_Text, the font is a char sent as one ANSI byte, and text is a char[]
        /// converted element by element with no terminator added, so any terminator the library
        /// expects must already be in the array.
        /// </summary>
        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_ScalableFontText", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_ScalableFontText(IntPtr printer, int xPos, int yPos, char fontName, int orientation, int fontWidth, int fontHeight, char[] text);

        /// <summary>
        /// Each char argument travels as a single ANSI byte, so only characters that map to one
        /// byte pass through intact; text is a terminated ANSI string.
        /// </summary>
        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_BarCode39", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_BarCode39(IntPtr printer, int xPos, int yPos, int orientation, int moduleWidth, int codeHeight, char line, char lineAboveCode, char digit, string text);

        /// <summary>
        /// truncate is one ANSI byte, while securityLevel, column and rows are ints that pass
        /// without any range check on the managed side.
        /// </summary>
        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_Pdf417", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_Pdf417(IntPtr printer, int xPos, int yPos, int orientation, int moduleWidth, int codeHeight, int securityLevel, int column, int rows, char truncate, string text);

        /// <summary>
        /// Same marshalling as ZPL_BarCode39 without the digit argument; ZPL_UpceCode and
        /// ZPL_UpcExtensions share this shape, and ZPL_UpcaBarcode matches ZPL_BarCode39.
        /// </summary>
        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_CodeEan8", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_CodeEan8(IntPtr printer, int xPos, int yPos, int orientation, int moduleWidth, int codeHeight, char line, char lineAboveCode, string text);

        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_UpceCode", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_UpceCode(IntPtr printer, int xPos, int yPos, int orientation, int moduleWidth, int codeHeight, char line, char lineAboveCode, string text);

        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_UpcaBarcode", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_UpcaBarcode(IntPtr printer, int xPos, int yPos, int orientation, int moduleWidth, int codeHeight, char line, char lineAboveCode, char digit, string text);

        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_UpcExtensions", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_UpcExtensions(IntPtr printer, int xPos, int yPos, int orientation, int moduleWidth, int codeHeight, char line, char lineAboveCode, string text);

        /// <summary>
        /// model and dpi are ints, while eccLevel, input and charMode are each sent as a single
        /// byte.
        /// </summary>
        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_QRCode", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_QRCode(IntPtr printer, int xPos, int yPos, int orientation, int model, int dpi, char eccLevel, char input, char charMode, string text);

        /// <summary>
        /// Geometry values are plain ints with no sign or range check before the call, so negative
        /// or oversized values reach the library as they are; the circle, line and ellipse calls
        /// below work the same way.
        /// </summary>
        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_GraphicBox", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_GraphicBox(IntPtr printer, int xPos, int yPos, int width, int height, int thickness, int rounding);

        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_GraphicCircle", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_GraphicCircle(IntPtr printer, int xPos, int yPos, int diameter, int thickness);

        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_GraphicDiagonalLine", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_GraphicDiagonalLine(IntPtr printer, int xPos, int yPos, int width, int height, int thickness, int orientation);

        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_GraphicEllipse", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_GraphicEllipse(IntPtr printer, int xPos, int yPos, int width, int height, int thickness);

        /// <summary>
        /// type is converted like every other string here, as a terminated ANSI string.
        /// </summary>
        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_GraphicSymbol", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_GraphicSymbol(IntPtr printer, int xPos, int yPos, int orientation, int width, int height, string type);

        /// <summary>
        /// imgName is only passed on as a terminated ANSI string; nothing is loaded on the managed
        /// side.
        /// </summary>
        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_PrintImage", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_PrintImage(IntPtr printer, int xPos, int yPos, string imgName);

        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_SetPrintOrientation", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_SetPrintOrientation(IntPtr printer, int orientation);

        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_SetPrintDarkness", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_SetPrintDarkness(IntPtr printer, int darkness);

        /// <summary>
        /// mode and prePeelSelect are each one ANSI byte.
        /// </summary>
        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_SetPrintMode", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_SetPrintMode(IntPtr printer, char mode, char prePeelSelect);

        /// <summary>
        /// Three ints pass unchanged, followed by overridePauseCount as a single ANSI byte.
        /// </summary>
        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_SetPrintQuantity", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_SetPrintQuantity(IntPtr printer, int totalQuantity, int pauseAndCutValue, int replicatesOfEachSerialNumber, char overridePauseCount);

        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_Cutter", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_Cutter(IntPtr printer, int partialCutReserveDistance);

        /// <summary>
        /// format and memoryBlock are single bytes; text is a char[] sent without a terminator, and
        /// begin and size are separate ints not derived from it.
        /// </summary>
        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_RfidWrite", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_RfidWrite(IntPtr printer, char format, int begin, int size, char memoryBlock, char[] text);

        /// <summary>
        /// Takes only the handle, so the int result is the only value that comes back through the
        /// call.
        /// </summary>
        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_RfidReturnHostDatalog", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_RfidReturnHostDatalog(IntPtr printer);

        /// <summary>
        /// The four char[] arguments are each converted to ANSI without a terminator, and none of
        /// their lengths is passed, so the library learns their extent only from their contents.
        /// </summary>
        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_RfidCorrectXpdnrPosition", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_RfidCorrectXpdnrPosition(IntPtr printer, char[] pStartStr, char[] pEndStr, char[] pStartPosition, char[] pEndPosition, char model);

        /// <summary>
        /// pPartitionSize is pinned and passed as a pointer to its first element; the array length
        /// is not sent, so the library knows its size only through the int arguments.
        /// </summary>
        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_RfidDefineDataStruct", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_RfidDefineDataStruct(IntPtr printer, int nTotalNum, int[] pPartitionSize, int nPartitionLenth);

        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_RfidRetryCount", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_RfidRetryCount(IntPtr printer, int nRetryCount);

        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_RfidSetParameters", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_RfidSetParameters(IntPtr printer, int nTagNum, int nErrorAct);

        /// <summary>
        /// Three ints pass unchanged; no range is enforced here.
        /// </summary>
        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_RfidSetPowerLevel", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_RfidSetPowerLevel(IntPtr printer, int nReadPower, int nWritePower, int nAntennaType);

        /// <summary>
        /// password goes as a char[] without a terminator, nMemoryBlock as an int and locktype as
        /// one byte.
        /// </summary>
        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_RfidSetLockTagAndPassword", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_RfidSetLockTagAndPassword(IntPtr printer, char[] password, int nMemoryBlock, char locktype);

        /// <summary>
        /// Like ZPL_RfidReturnHostDatalog, it takes only the handle and returns only an int.
        /// </summary>
        [DllImport("ZPL_SDK.dll", EntryPoint = "ZPL_RfidReadChipSerialization", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
        public static extern int ZPL_RfidReadChipSerialization(IntPtr printer);
    }
}
