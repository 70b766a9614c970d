' Exposes the exported functions of ZPL_SDK.dll to .NET through P/Invoke declarations, each paired
' with a thin public wrapper that supplies one native printer handle kept in the instance.
' DemoPrinterCreator has to run first, because it passes that handle field by reference so the
' library can fill it; until then the field is IntPtr.Zero. After creation, DemoPortOpen opens a
' connection, the other wrappers send label content, settings and RFID commands, and DemoPortClose
' and DemoPrinterDestroy take the same handle. The wrappers hand back the library's integer status
' without interpreting it, and only DemoPortOpen checks the handle before calling out.
Imports System.Runtime.InteropServices
Public Class DemoPrinter

    ''' <summary>
    ''' Holds only a file name with no folder, so the library is found through the normal Windows
    ''' DLL search order. It is loaded lazily, on the first call to any declared function, so a
    ''' missing DLL shows up as a DllNotFoundException at that call and not when the class is
    ''' constructed.
    ''' </summary>
    Public Const DLLDIR As String = "ZPL_SDK.dll"

    ''' <summary>
    ''' Shared by every declaration below. With Ansi marshalling, each String argument goes to
    ''' native code as a null-terminated byte string in the system's current code page, and each
    ''' Char argument as a single byte. Characters outside that code page are replaced during
    ''' conversion.
    ''' </summary>
    Public Const charSet As CharSet = System.Runtime.InteropServices.CharSet.Ansi

    ''' <summary>
    ''' Native handle that every wrapper passes as the first argument. It stays IntPtr.Zero until
    ''' PrinterCreator writes a value into it through its ByRef parameter.
    ''' </summary>
    Private printer As IntPtr
    Private E_SUCCESS As Integer = 0
    Private E_INVALID_PARAMETER As Integer = -1
    Private state As PrinterState = New PrinterState

    ''' <summary>
    ''' The handle is ByRef, so the marshaller passes the field's address and the library stores the
    ''' new handle straight into it. The Integer result is the status code that the wrappers return
    ''' to their callers.
    ''' </summary>
    <DllImport(DLLDIR, EntryPoint:="PrinterCreator", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function PrinterCreator(ByRef printer As IntPtr, model As String) As Integer

    End Function

    ''' <summary>
    ''' Returns a Point structure by value instead of writing a handle. For the marshaller to copy
    ''' the return value correctly, the structure's layout must match the native return type.
    ''' </summary>
    <DllImport(DLLDIR, EntryPoint:="PrinterCreatorS", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function PrinterCreatorS(model As String) As Point

    End Function

    <DllImport(DLLDIR, EntryPoint:="PrinterDestroy", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function PrinterDestroy(printer As IntPtr) As Integer

    End Function

    ''' <summary>
    ''' ioSetting travels as an ANSI string describing the connection. Its format is defined by the
    ''' library, not by this class.
    ''' </summary>
    <DllImport(DLLDIR, EntryPoint:="PortOpen", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function PortOpen(printer As IntPtr, ioSetting As String) As Integer

    End Function

    <DllImport(DLLDIR, EntryPoint:="PortClose", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function PortClose(printer As IntPtr) As Integer

    End Function

    ''' <summary>
    ''' A Byte array is blittable, so the marshaller pins it and passes a pointer. The library
    ''' learns how many bytes to send only from writeNum, so writeNum must not exceed data.Length.
    ''' </summary>
    <DllImport(DLLDIR, EntryPoint:="WriteData", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function WriteData(printer As IntPtr, data As Byte(), writeNum As Integer) As Integer

    End Function

    ''' <summary>
    ''' Because the array is pinned rather than copied, bytes the library writes into data are
    ''' visible to the caller after the call. readNum gives the library the buffer size, and the
    ''' count actually filled comes back through preadedNum.
    ''' </summary>
    <DllImport(DLLDIR, EntryPoint:="ReadData", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ReadData(printer As IntPtr, data As Byte(), readNum As Integer, ByRef preadedNum As Integer) As Integer

    End Function

    ''' <summary>
    ''' Sends writeNum bytes and then collects a reply in one native call. Both arrays are pinned as
    ''' in ReadData, and preadedNum receives the number of reply bytes placed in readData.
    ''' </summary>
    <DllImport(DLLDIR, EntryPoint:="DirectIO", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function DirectIO(printer As IntPtr, writeData As Byte(), writeNum As Integer, readData As Byte(), readNum As Integer, ByRef preadedNum As Integer) As Integer

    End Function

    ''' <summary>
    ''' Takes only the handle. Any framing of a label format happens inside the library, keyed by
    ''' that handle.
    ''' </summary>
    <DllImport(DLLDIR, EntryPoint:="ZPL_StartFormat", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_StartFormat(printer As IntPtr) As Integer

    End Function

    <DllImport(DLLDIR, EntryPoint:="ZPL_EndFormat", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_EndFormat(printer As IntPtr) As Integer

    End Function

    <DllImport(DLLDIR, EntryPoint:="ZPL_SetChangeFontEncoding", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_SetChangeFontEncoding(printer As IntPtr, encodetype As Integer) As Integer

    End Function

    <DllImport(DLLDIR, EntryPoint:="ZPL_Text", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_Text(printer As IntPtr, xPos As Integer, yPos As Integer, fontNum As Integer, orientation As Integer, fontWidth As Integer, fontHeight As Integer, text As String) As Integer

    End Function

    ''' <summary>
    ''' line, lineAboveCode and digit are Char and are marshalled as single ANSI bytes. The values
    ''' the library accepts for them are its own and are not checked here.
    ''' </summary>
    <DllImport(DLLDIR, EntryPoint:="ZPL_BarCode39", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_BarCode39(printer As IntPtr, xPos As Integer, yPos As Integer, orientation As Integer, moduleWidth As Integer, codeHeight As Integer, line As Char, lineAboveCode As Char, digit As Char, text As String) As Integer

    End Function

    <DllImport(DLLDIR, EntryPoint:="ZPL_Pdf417", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_Pdf417(printer As IntPtr, xPos As Integer, yPos As Integer, orientation As Integer, moduleWidth As Integer, codeHeight As Integer, securityLevel As Integer, column As Integer, rows As Integer, truncate As Char, text As String) As Integer

    End Function

    <DllImport(DLLDIR, EntryPoint:="ZPL_CodeEan8", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_CodeEan8(printer As IntPtr, xPos As Integer, yPos As Integer, orientation As Integer, moduleWidth As Integer, codeHeight As Integer, line As Char, lineAboveCode As Char, text As String) As Integer

    End Function

    ''' <summary>
    ''' eccLevel, input and charMode are Char and go across as single bytes, while model and dpi are
    ''' plain integers.
    ''' </summary>
    <DllImport(DLLDIR, EntryPoint:="ZPL_QRCode", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_QRCode(printer As IntPtr, xPos As Integer, yPos As Integer, orientation As Integer, model As Integer, dpi As Integer, eccLevel As Char, input As Char, charMode As Char, text As String) As Integer

    End Function

    <DllImport(DLLDIR, EntryPoint:="ZPL_UpcExtensions", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_UpcExtensions(printer As IntPtr, xPos As Integer, yPos As Integer, orientation As Integer, moduleWidth As Integer, codeHeight As Integer, line As Char, lineAboveCode As Char, text As String) As Integer

    End Function

    <DllImport(DLLDIR, EntryPoint:="ZPL_UpcaBarcode", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_UpcaBarcode(printer As IntPtr, xPos As Integer, yPos As Integer, orientation As Integer, moduleWidth As Integer, codeHeight As Integer, line As Char, lineAboveCode As Char, digit As Char, text As String) As Integer

    End Function

    ''' <summary>
    ''' Every position and size argument here is a plain Integer passed by value, so the library
    ''' receives exactly the numbers the caller gives without any unit conversion in this class.
    ''' </summary>
    <DllImport(DLLDIR, EntryPoint:="ZPL_GraphicBox", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_GraphicBox(printer As IntPtr, xPos As Integer, yPos As Integer, width As Integer, height As Integer, thickness As Integer, rounding As Integer) As Integer

    End Function

    <DllImport(DLLDIR, EntryPoint:="ZPL_GraphicCircle", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_GraphicCircle(printer As IntPtr, xPos As Integer, yPos As Integer, diameter As Integer, thickness As Integer) As Integer

    End Function

    <DllImport(DLLDIR, EntryPoint:="ZPL_GraphicDiagonalLine", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_GraphicDiagonalLine(printer As IntPtr, xPos As Integer, yPos As Integer, width As Integer, height As Integer, thickness As Integer, orientation As Integer) As Integer

    End Function

    <DllImport(DLLDIR, EntryPoint:="ZPL_GraphicEllipse", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_GraphicEllipse(printer As IntPtr, xPos As Integer, yPos As Integer, width As Integer, height As Integer, thickness As Integer) As Integer

    End Function

    ''' <summary>
    ''' imgName is sent as an ANSI string. Nothing here loads image data, so the name is interpreted
    ''' entirely on the library side.
    ''' </summary>
    <DllImport(DLLDIR, EntryPoint:="ZPL_PrintImage", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_PrintImage(printer As IntPtr, xPos As Integer, yPos As Integer, imgName As String) As Integer

    End Function

    <DllImport(DLLDIR, EntryPoint:="ZPL_GraphicSymbol", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_GraphicSymbol(printer As IntPtr, xPos As Integer, yPos As Integer, orientation As Integer, width As Integer, height As Integer, type As String) As Integer

    End Function

    <DllImport(DLLDIR, EntryPoint:="ZPL_SetDiagnosticsMode", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_SetDiagnosticsMode(printer As IntPtr, isEnable As Integer) As Integer

    End Function

    <DllImport(DLLDIR, EntryPoint:="ZPL_SetPrintOrientation", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_SetPrintOrientation(printer As IntPtr, orientation As Integer) As Integer

    End Function

    <DllImport(DLLDIR, EntryPoint:="ZPL_SetPrintWidth", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_SetPrintWidth(printer As IntPtr, width As Integer) As Integer

    End Function

    <DllImport(DLLDIR, EntryPoint:="ZPL_SetPrintRate", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_SetPrintRate(printer As IntPtr, printSpeed As Integer, slewSpeed As Integer, backfeedSpeed As Integer) As Integer

    End Function

    <DllImport(DLLDIR, EntryPoint:="ZPL_SetPrintDarkness", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_SetPrintDarkness(printer As IntPtr, darkness As Integer) As Integer

    End Function

    <DllImport(DLLDIR, EntryPoint:="ZPL_PrintConfigurationLabel", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_PrintConfigurationLabel(printer As IntPtr) As Integer

    End Function

    ''' <summary>
    ''' Both options are single Char values marshalled as one byte each.
    ''' </summary>
    <DllImport(DLLDIR, EntryPoint:="ZPL_SetPrintMode", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_SetPrintMode(printer As IntPtr, mode As Char, prePeelSelect As Char) As Integer

    End Function

    ''' <summary>
    ''' Three integer counts plus overridePauseCount, which is a single-byte Char.
    ''' </summary>
    <DllImport(DLLDIR, EntryPoint:="ZPL_SetPrintQuantity", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_SetPrintQuantity(printer As IntPtr, totalQuantity As Integer, pauseAndCutValue As Integer, replicatesOfEachSerialNumber As Integer, overridePauseCount As Char) As Integer

    End Function

    <DllImport(DLLDIR, EntryPoint:="ZPL_RfidWrite", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_RfidWrite(printer As IntPtr, format As Char, begin As Integer, size As Integer, memoryBlock As Char, text As String) As Integer

    End Function

    ''' <summary>
    ''' headText and tailText are plain String parameters, so they are marshalled in one direction
    ''' only. The library can read them but cannot return data through them.
    ''' </summary>
    <DllImport(DLLDIR, EntryPoint:="ZPL_RfidRead", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_RfidRead(printer As IntPtr, format As Char, begin As Integer, size As Integer, memoryBlock As Char, headText As String, tailText As String) As Integer

    End Function

    <DllImport(DLLDIR, EntryPoint:="ZPL_RfidCalibration", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_RfidCalibration(printer As IntPtr) As Integer

    End Function

    <DllImport(DLLDIR, EntryPoint:="ZPL_ScalableFontText", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_ScalableFontText(printer As IntPtr, xPos As Integer, yPos As Integer, fontName As Char, orientation As Integer, fontWidth As Integer, fontHeight As Integer, text As String) As Integer

    End Function

    <DllImport(DLLDIR, EntryPoint:="ZPL_RfidReturnHostDatalog", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_RfidReturnHostDatalog(printer As IntPtr) As Integer

    End Function

    ''' <summary>
    ''' The start and end positions are declared as strings, not integers, so numeric positions must
    ''' be formatted as text by the caller before the call.
    ''' </summary>
    <DllImport(DLLDIR, EntryPoint:="ZPL_RfidCorrectXpdnrPosition", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_RfidCorrectXpdnrPosition(printer As IntPtr, pStartStr As String, pEndStr As String, pStartPosition As String, pEndPosition As String, model As Char) As Integer

    End Function

    ''' <summary>
    ''' The array is passed as a pointer to pinned integers with no length attached. nPartitionLenth
    ''' is the only way the library knows how many entries to read, so it must not exceed
    ''' pPartitionSize.Length.
    ''' </summary>
    <DllImport(DLLDIR, EntryPoint:="ZPL_RfidDefineDataStruct", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_RfidDefineDataStruct(printer As IntPtr, nTotalNum As Integer, pPartitionSize As Integer(), nPartitionLenth As Integer) As Integer

    End Function

    <DllImport(DLLDIR, EntryPoint:="ZPL_RfidRetryCount", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_RfidRetryCount(printer As IntPtr, nRetryCount As Integer) As Integer

    End Function

    <DllImport(DLLDIR, EntryPoint:="ZPL_RfidSetParameters", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_RfidSetParameters(printer As IntPtr, nTagNum As Integer, nErrorAct As Integer) As Integer

    End Function

    <DllImport(DLLDIR, EntryPoint:="ZPL_RfidSetPowerLevel", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_RfidSetPowerLevel(printer As IntPtr, nReadPower As Integer, nWritePower As Integer, nAntennaType As Integer) As Integer

    End Function

    ''' <summary>
    ''' The password crosses as an ANSI string and the lock type as a single byte.
    ''' </summary>
    <DllImport(DLLDIR, EntryPoint:="ZPL_RfidSetLockTagAndPassword", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_RfidSetLockTagAndPassword(printer As IntPtr, password As String, nMemoryBlock As Integer, locktype As Char) As Integer

    End Function

    <DllImport(DLLDIR, EntryPoint:="ZPL_RfidReadChipSerialization", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_RfidReadChipSerialization(printer As IntPtr) As Integer

    End Function

    <DllImport(DLLDIR, EntryPoint:="ZPL_RfidReadEmpty", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_RfidReadEmpty(printer As IntPtr) As Integer

    End Function

    <DllImport(DLLDIR, EntryPoint:="ZPL_Cutter", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_Cutter(printer As IntPtr, partialCutReserveDistance As Integer) As Integer

    End Function

    ''' <summary>
    ''' The library receives only a pointer to the pinned bVersion array, with no length. The caller
    ''' must therefore allocate a buffer large enough for whatever the library writes.
    ''' </summary>
    <DllImport(DLLDIR, EntryPoint:="ZPL_GetPrinterFirmwareVersion", CharSet:=charSet, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function ZPL_GetPrinterFirmwareVersion(printer As IntPtr, bVersion As Byte()) As Integer

    End Function

    ''' <summary>
    ''' Written only by DemoPortOpen, so it holds the status of the most recent PortOpen call made
    ''' through this instance.
    ''' </summary>
    Private result As Integer = 0

    ''' <summary>
    ''' Passes the instance field by reference, so after a successful call every other wrapper uses
    ''' the handle the library produced. Calling this again replaces the stored handle with the new
    ''' one.
    ''' </summary>
    Public Function DemoPrinterCreator(name As String) As Integer
        Return PrinterCreator(printer, name)
    End Function

    ''' <summary>
    ''' The only wrapper that guards against a missing handle. If DemoPrinterCreator has not stored
    ''' a handle, the field is still IntPtr.Zero, so the method returns -6 without touching the
    ''' library; otherwise it returns the PortOpen status and also records it in result.
    ''' </summary>
    Public Function DemoPortOpen(uri As String) As Integer
        If printer <> IntPtr.Zero Then
            result = PortOpen(printer, uri)
            Return result
        End If
        Return -6
    End Function

    Public Function DemoPrinterDestroy() As Integer
        ' Hands the current handle to the library; the field itself is left as it is.
        Return PrinterDestroy(printer)
    End Function

    Public Function DemoPortClose() As Integer
        Return PortClose(printer)
    End Function

    ''' <summary>
    ''' Forwards the caller's buffer and count unchanged, so the WriteData rule that writeNum not
    ''' exceed data.Length applies to the caller.
    ''' </summary>
    Public Function DemoWriteData(data As Byte(), writeNum As Integer) As Integer
        Return WriteData(printer, data, writeNum)
    End Function

    ''' <summary>
    ''' data must be allocated by the caller with at least readNum bytes. After the call, only the
    ''' first preadedNum bytes hold received data.
    ''' </summary>
    Public Function DemoReadData(data As Byte(), readNum As Integer, ByRef preadedNum As Integer) As Integer
        Return ReadData(printer, data, readNum, preadedNum)
    End Function

    ''' <summary>
    ''' One round trip: the write buffer is sent and the reply is placed in readData in the same
    ''' native call.
    ''' </summary>
    Public Function DemoDirectIO(writeData As Byte(), writeNum As IntPtr, readData As Byte(), readNum As IntPtr, ByRef preadedNum As IntPtr) As Integer
        Return DirectIO(printer, writeData, writeNum, readData, readNum, preadedNum)
    End Function

    ''' <summary>
    ''' DemoStartFormat and DemoEndFormat are separate wrappers, and neither one calls the other.
    ''' Any pairing between them is therefore left to the caller.
    ''' </summary>
    Public Function DemoStartFormat() As Integer
        Return ZPL_StartFormat(printer)
    End Function

    Public Function DemoEndFormat() As Integer
        Return ZPL_EndFormat(printer)
    End Function

    Public Function DemoSetChangeFontEncoding(encodetype As Integer) As Integer
        Return ZPL_SetChangeFontEncoding(printer, encodetype)
    End Function

    ''' <summary>
    ''' Coordinates, font number, orientation and size pass through unchanged, and text is converted
    ''' to the ANSI code page on the way.
    ''' </summary>
    Public Function DemoText(xPos As Integer, yPos As Integer, fontNum As Integer, orientation As Integer, fontWidth As Integer, fontHeight As Integer, text As String) As Integer
        Return ZPL_Text(printer, xPos, yPos, fontNum, orientation, fontWidth, fontHeight, text)
    End Function

    Public Function DemoBarCode39(xPos As Integer, yPos As Integer, orientation As Integer, moduleWidth As Integer, codeHeight As Integer, line As Char, lineAboveCode As Char, digit As Char, text As String) As Integer
        Return ZPL_BarCode39(printer, xPos, yPos, orientation, moduleWidth, codeHeight, line, lineAboveCode, digit, text)
    End Function

    ''' <summary>
    ''' securityLevel, column and rows are passed as given without range checks, so out-of-range
    ''' values are reported only through the library's status code.
    ''' </summary>
    Public Function DemoPdf417(xPos As Integer, yPos As Integer, orientation As Integer, moduleWidth As Integer, codeHeight As Integer, securityLevel As Integer, column As Integer, rows As Integer, truncate As Char, text As String) As Integer
        Return ZPL_Pdf417(printer, xPos, yPos, orientation, moduleWidth, codeHeight, securityLevel, column, rows, truncate, text)
    End Function

    Public Function DemoCodeEan8(xPos As Integer, yPos As Integer, orientation As Integer, moduleWidth As Integer, codeHeight As Integer, line As Char, lineAboveCode As Char, text As String) As Integer
        Return ZPL_CodeEan8(printer, xPos, yPos, orientation, moduleWidth, codeHeight, line, lineAboveCode, text)
    End Function

    Public Function DemoQRCode(xPos As Integer, yPos As Integer, orientation As Integer, model As Integer, dpi As Integer, eccLevel As Char, input As Char, charMode As Char, text As String) As Integer
        Return ZPL_QRCode(printer, xPos, yPos, orientation, model, dpi, eccLevel, input, charMode, text)
    End Function

    Public Function DemoUpcExtensions(xPos As Integer, yPos As Integer, orientation As Integer, moduleWidth As Integer, codeHeight As Integer, line As Char, lineAboveCode As Char, text As String) As Integer
        Return ZPL_UpcExtensions(printer, xPos, yPos, orientation, moduleWidth, codeHeight, line, lineAboveCode, text)
    End Function

    Public Function DemoUpcaBarcode(xPos As Integer, yPos As Integer, orientation As Integer, moduleWidth As Integer, codeHeight As Integer, line As Char, lineAboveCode As Char, digit As Char, text As String) As Integer
        Return ZPL_UpcaBarcode(printer, xPos, yPos, orientation, moduleWidth, codeHeight, line, lineAboveCode, digit, text)
    End Function

    ''' <summary>
    ''' Like the other graphics wrappers, this forwards its integers unchanged and returns the
    ''' library status.
    ''' </summary>
    Public Function DemoGraphicBox(xPos As Integer, yPos As Integer, width As Integer, height As Integer, thickness As Integer, rounding As Integer) As Integer
        Return ZPL_GraphicBox(printer, xPos, yPos, width, height, thickness, rounding)
    End Function

    Public Function DemoGraphicCircle(xPos As Integer, yPos As Integer, diameter As Integer, thickness As Integer) As Integer
        Return ZPL_GraphicCircle(printer, xPos, yPos, diameter, thickness)
    End Function

    Public Function DemoGraphicDiagonalLine(xPos As Integer, yPos As Integer, width As Integer, height As Integer, thickness As Integer, orientation As Integer) As Integer
        Return ZPL_GraphicDiagonalLine(printer, xPos, yPos, width, height, thickness, orientation)
    End Function

    Public Function DemoGraphicEllipse(xPos As Integer, yPos As Integer, width As Integer, height As Integer, thickness As Integer) As Integer
        Return ZPL_GraphicEllipse(printer, xPos, yPos, width, height, thickness)
    End Function

    ''' <summary>
    ''' Only the image name is forwarded, so the image must already be known to the library or
    ''' printer under that name.
    ''' </summary>
    Public Function DemoPrintImage(xPos As Integer, yPos As Integer, imgName As String) As Integer
        Return ZPL_PrintImage(printer, xPos, yPos, imgName)
    End Function

    Public Function DemoGraphicSymbol(xPos As Integer, yPos As Integer, orientation As Integer, width As Integer, height As Integer, type As String) As Integer
        Return ZPL_GraphicSymbol(printer, xPos, yPos, orientation, width, height, type)
    End Function

    Public Function DemoSetDiagnosticsMode(isEnable As Integer) As Integer
        Return ZPL_SetDiagnosticsMode(printer, isEnable)
    End Function

    Public Function DemoSetPrintOrientation(orientation As Integer) As Integer
        Return ZPL_SetPrintOrientation(printer, orientation)
    End Function

    Public Function DemoSetPrintWidth(width As Integer) As Integer

        Return ZPL_SetPrintWidth(printer, width)
    End Function

    Public Function DemoSetPrintRate(printSpeed As Integer, slewSpeed As String, backfeedSpeed As Integer) As Integer

        Return ZPL_SetPrintRate(printer, printSpeed, slewSpeed, backfeedSpeed)
    End Function

    ''' <summary>
    ''' The darkness value is not clamped or validated here before it reaches the library.
    ''' </summary>
    Public Function DemoSetPrintDarkness(darkness As Integer) As Integer

        Return ZPL_SetPrintDarkness(printer, darkness)
    End Function

    ''' <summary>
    ''' Needs no arguments beyond the handle, so the content of the printed label is decided
    ''' entirely by the library and printer.
    ''' </summary>
    Public Function DemoPrintConfigurationLabel() As Integer
        Return ZPL_PrintConfigurationLabel(printer)
    End Function


    Public Function DemoSetPrintMode(mode As Char, prePeelSelect As Char) As Integer

        Return ZPL_SetPrintMode(printer, mode, prePeelSelect)
    End Function

    ''' <summary>
    ''' The three counts and the single-byte flag reach the library unchanged, and the returned
    ''' status is the only sign of rejected values.
    ''' </summary>
    Public Function DemoSetPrintQuantity(totalQuantity As Integer, pauseAndCutValue As Integer, replicatesOfEachSerialNumber As Integer, overridePauseCount As Char) As Integer

        Return ZPL_SetPrintQuantity(printer, totalQuantity, pauseAndCutValue, replicatesOfEachSerialNumber, overridePauseCount)
    End Function

    ''' <summary>
    ''' text is sent as an ANSI string, and begin and size are passed as given. Whether they fit the
    ''' chosen memory block is checked only by the library, if at all.
    ''' </summary>
    Public Function DemoRfidWrite(format As Char, begin As Integer, size As Integer, memoryBlock As Char, text As String) As Integer

        Return ZPL_RfidWrite(printer, format, begin, size, memoryBlock, text)
    End Function

    ''' <summary>
    ''' The status code is the only thing returned here. Any tag data the read produces does not
    ''' come back through this method's parameters.
    ''' </summary>
    Public Function DemoRfidRead(format As Char, begin As Integer, size As Integer, memoryBlock As Char, headText As String, tailText As String) As Integer

        Return ZPL_RfidRead(printer, format, begin, size, memoryBlock, headText, tailText)
    End Function

    Public Function DemoRfidCalibration() As Integer
        Return ZPL_RfidCalibration(printer)
    End Function

    ''' <summary>
    ''' fontName is a single Char, unlike DemoText, which selects its font by an integer number.
    ''' </summary>
    Public Function DemoScalableFontText(xPos As Integer, yPos As Integer, fontName As Char, orientation As Integer, fontWidth As Integer, fontHeight As Integer, text As String) As Integer
        Return ZPL_ScalableFontText(printer, xPos, yPos, fontName, orientation, fontWidth, fontHeight, text)
    End Function

    Public Function DemoRfidReturnHostDatalog() As Integer
        Return ZPL_RfidReturnHostDatalog(printer)
    End Function

    Public Function DemoRfidCorrectXpdnrPosition(pStartStr As String, pEndStr As String, pStartPosition As String, pEndPosition As String, model As Char) As Integer
        Return ZPL_RfidCorrectXpdnrPosition(printer, pStartStr, pEndStr, pStartPosition, pEndPosition, model)
    End Function

    ''' <summary>
    ''' The caller keeps ownership of pPartitionSize. It must be non-empty enough to cover
    ''' nPartitionLenth entries, because the library reads that many integers from it.
    ''' </summary>
    Public Function DemoRfidDefineDataStruct(nTotalNum As Integer, pPartitionSize As Integer(), nPartitionLenth As Integer) As Integer
        Return ZPL_RfidDefineDataStruct(printer, nTotalNum, pPartitionSize, nPartitionLenth)
    End Function

    Public Function DemoRfidRetryCount(nRetryCount As Integer) As Integer
        Return ZPL_RfidRetryCount(printer, nRetryCount)
    End Function

    Public Function DemoRfidSetParameters(nTagNum As Integer, nErrorAct As Integer) As Integer
        Return ZPL_RfidSetParameters(printer, nTagNum, nErrorAct)
    End Function

    Public Function DemoRfidSetPowerLevel(nReadPower As Integer, nWritePower As Integer, nAntennaType As Integer) As Integer
        Return ZPL_RfidSetPowerLevel(printer, nReadPower, nWritePower, nAntennaType)
    End Function

    ''' <summary>
    ''' The password is forwarded as a plain string; nothing in this class stores or transforms it.
    ''' </summary>
    Public Function DemoRfidSetLockTagAndPassword(password As String, nMemoryBlock As Integer, locktype As Char) As Integer
        Return ZPL_RfidSetLockTagAndPassword(printer, password, nMemoryBlock, locktype)
    End Function

    Public Function DemoRfidReadChipSerialization() As Integer
        Return ZPL_RfidReadChipSerialization(printer)
    End Function

    Public Function DemoRfidReadEmpty() As Integer
        Return ZPL_RfidReadEmpty(printer)
    End Function

    ''' <summary>
    ''' The partial-cut distance is forwarded as a raw integer, with its units set by the library.
    ''' </summary>
    Public Function DemoCutter(partialCutReserveDistance As Integer) As Integer
        Return ZPL_Cutter(printer, partialCutReserveDistance)
    End Function

    ''' <summary>
    ''' The firmware version is delivered by filling bVersion in place. The returned integer is only
    ''' the status, so the caller reads the version bytes from its own array after a successful
    ''' call.
    ''' </summary>
    Public Function DemoGetPrinterFirmwareVersion(bVersion As Byte()) As Integer
        Return ZPL_GetPrinterFirmwareVersion(printer, bVersion)
    End Function

End Class
