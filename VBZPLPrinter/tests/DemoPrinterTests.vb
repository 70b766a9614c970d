''' <summary>
''' Each job of DemoPrinter through the printer library stand-in, whose printer is the file
''' named by ZPL_SDK_USB and whose replies come from the file named by ZPL_SDK_USB_REPLY.
''' </summary>
Public Class DemoPrinterTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each Fact, so every test gets its own random temp folder and
    ''' printer, and Dispose deletes the folder afterwards.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly printer As New DemoPrinter()

    Public Sub New()
        Directory.CreateDirectory(folder)
        Environment.SetEnvironmentVariable("ZPL_SDK_USB", Path.Combine(folder, "usb.zpl"))
        ' Environment variables are process-wide, so the reply path is cleared here; otherwise a
        ' reply file set by an earlier test would carry over.
        Environment.SetEnvironmentVariable("ZPL_SDK_USB_REPLY", Nothing)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>
    ''' The reply file and its variable are set before the creator and port-open calls, and both
    ''' calls must return 0.
    ''' </summary>
    Private Sub Connect(Optional reply As String = Nothing)
        If reply IsNot Nothing Then
            File.WriteAllText(Path.Combine(folder, "reply"), reply)
            Environment.SetEnvironmentVariable("ZPL_SDK_USB_REPLY", Path.Combine(folder, "reply"))
        End If
        Assert.Equal(0, printer.DemoPrinterCreator("HT300"))
        Assert.Equal(0, printer.DemoPortOpen("USB"))
    End Sub

    ''' <summary>
    ''' Returns everything written since the port opened, so each test compares the whole
    ''' concatenated output; close and destroy add nothing, leaving just "^XA" in
    ''' ConnectsAndDisconnects.
    ''' </summary>
    Private Function Sent() As String
        Return File.ReadAllText(Path.Combine(folder, "usb.zpl"))
    End Function

    <Fact>
    Public Sub ConnectsAndDisconnects()
        Connect()
        Assert.Equal(0, printer.DemoStartFormat())
        Assert.Equal(0, printer.DemoPortClose())
        Assert.Equal(0, printer.DemoPrinterDestroy())
        Assert.Equal("^XA", Sent())
    End Sub

    <Fact>
    Public Sub PortOpenFailsWithoutCreatorOrPrinter()
        ' Opening before the creator returns -6. With ZPL_SDK_USB unset, the creator still returns
        ' 0 but opening fails.
        Assert.Equal(-6, printer.DemoPortOpen("USB"))
        Environment.SetEnvironmentVariable("ZPL_SDK_USB", Nothing)
        Assert.Equal(0, printer.DemoPrinterCreator("HT300"))
        Assert.NotEqual(0, printer.DemoPortOpen("USB"))
        Assert.Equal(0, printer.DemoPrinterDestroy())
    End Sub

    <Fact>
    Public Sub ExchangesRawBytes()
        Connect("ABCDEF")
        Dim read(1) As Byte, count As Integer
        ' Only count bytes are sent, so "AB" goes out of the three. The reply file is consumed in
        ' sequence: the read gets "AB", and DirectIO, asking for up to 10, gets the remaining
        ' "CDEF".
        Assert.Equal(0, printer.DemoWriteData(New Byte() {65, 66, 67}, 2))
        Assert.Equal(0, printer.DemoReadData(read, 2, count))
        Assert.Equal("AB", System.Text.Encoding.ASCII.GetString(read, 0, count))
        Dim reply(9) As Byte, replied As IntPtr
        Assert.Equal(0, printer.DemoDirectIO(New Byte() {88, 89}, 2, reply, 10, replied))
        Assert.Equal("CDEF", System.Text.Encoding.ASCII.GetString(reply, 0, replied))
        Assert.Equal("ABXY", Sent())
    End Sub

    <Fact>
    Public Sub PrintsTextLabel()
        Connect()
        printer.DemoStartFormat()
        printer.DemoSetChangeFontEncoding(28)
        ' Font 16 becomes G and orientation 1 becomes R; the arguments 30,40 come out as height 40
        ' then width 30.
        printer.DemoText(10, 20, 16, 1, 30, 40, "hello")
        ' Orientation is given as a character code, and 78 becomes N.
        printer.DemoScalableFontText(10, 70, "0"c, 78, 30, 40, "world")
        printer.DemoEndFormat()
        Assert.Equal("^XA^CI28^FO10,20^AGR,40,30^FDhello^FS^FO10,70^A0N,40,30^FDworld^FS^XZ", Sent())
    End Sub

    <Fact>
    Public Sub PrintsBarcodes()
        Connect()
        printer.DemoBarCode39(1, 2, 0, 3, 50, "Y"c, "N"c, "Y"c, "ABC")
        printer.DemoPdf417(1, 2, 2, 2, 20, 3, 5, 6, "N"c, "0101")
        printer.DemoCodeEan8(1, 2, 3, 3, 60, "Y"c, "N"c, "9038101")
        printer.DemoQRCode(1, 2, 0, 2, 4, "H"c, "A"c, "N"c, "42")
        printer.DemoUpcExtensions(1, 2, 1, 3, 50, "N"c, "Y"c, "01234")
        printer.DemoUpcaBarcode(1, 2, 0, 3, 50, "Y"c, "Y"c, "N"c, "47631664454")
        Assert.Equal("^FO1,2^BY3^B3N,Y,50,Y,N^FDABC^FS" &
                     "^FO1,2^BY2^B7I,20,3,5,6,N^FD0101^FS" &
                     "^FO1,2^BY3^B8B,60,Y,N^FD9038101^FS" &
                     "^FO1,2^BQN,2,4^FDHA,N42^FS" &
                     "^FO1,2^BY3^BSR,50,N,Y^FD01234^FS" &
                     "^FO1,2^BY3^BUN,50,Y,Y,N^FD47631664454^FS", Sent())
    End Sub

    <Fact>
    Public Sub PrintsGraphics()
        Connect()
        ' A fixed B colour is inserted, and the diagonal line's last argument 0 gives R while 1
        ' gives L.
        printer.DemoGraphicBox(1, 2, 100, 50, 3, 2)
        printer.DemoGraphicCircle(1, 2, 80, 4)
        printer.DemoGraphicDiagonalLine(1, 2, 30, 40, 5, 0)
        printer.DemoGraphicDiagonalLine(1, 2, 30, 40, 5, 1)
        printer.DemoGraphicEllipse(1, 2, 60, 30, 2)
        ' Height 30 is written before width 20.
        printer.DemoGraphicSymbol(1, 2, 1, 20, 30, "B")
        Assert.Equal("^FO1,2^GB100,50,3,B,2^FS^FO1,2^GC80,4,B^FS^FO1,2^GD30,40,5,B,R^FS^FO1,2^GD30,40,5,B,L^FS" &
                     "^FO1,2^GE60,30,2,B^FS^FO1,2^GSR,30,20^FDB^FS", Sent())
    End Sub

    ''' <summary>
    ''' A 10 x 2 24-bit BMP, stored bottom row first with rows padded to 32 bytes: its top row is
    ''' black at x = 0 and x = 9, its bottom row white.
    ''' </summary>
    <Fact>
    Public Sub PrintsImageAndSkipsMissingFile()
        Dim bmp(54 + 64 - 1) As Byte
        bmp(0) = AscW("B") : bmp(1) = AscW("M")
        bmp(10) = 54 : bmp(14) = 40 : bmp(18) = 10 : bmp(22) = 2 : bmp(26) = 1 : bmp(28) = 24
        For i As Integer = 54 To bmp.Length - 1
            bmp(i) = 255
        Next
        For i As Integer = 0 To 2
            bmp(54 + 32 + i) = 0
            ' Offset 54+32 is the second stored row, which is the top row. Bytes 0-2 are pixel 0
            ' and bytes 27-29 are pixel 9.
            bmp(54 + 32 + 27 + i) = 0
        Next
        Dim image As String = Path.Combine(folder, "label.bmp")
        File.WriteAllBytes(image, bmp)
        Connect()
        ' A missing file gives a nonzero code and writes nothing.
        Assert.NotEqual(0, printer.DemoPrintImage(5, 6, Path.Combine(folder, "missing.bmp")))
        Assert.Equal("", Sent())
        Assert.Equal(0, printer.DemoPrintImage(5, 6, image))
        ' Ten pixels round up to 2 bytes per row, so 2 rows make 4 bytes. The top row has bit 0x80
        ' for pixel 0 and 0x40 in the second byte for pixel 9, giving 8040; the bottom row gives
        ' 0000.
        Assert.Equal("^FO5,6^GFA,4,4,2,80400000^FS", Sent())
    End Sub

    <Fact>
    Public Sub SendsPrinterSettings()
        Connect()
        ' 1 gives ~JD and 0 gives ~JE. Darkness 5 pads to ~SD05, and cutter 12 pads to ~TA012.
        printer.DemoSetDiagnosticsMode(1)
        printer.DemoSetDiagnosticsMode(0)
        printer.DemoSetPrintOrientation(0)
        printer.DemoSetPrintOrientation(1)
        printer.DemoSetPrintWidth(800)
        printer.DemoSetPrintRate(4, "6", 2)
        printer.DemoSetPrintDarkness(5)
        printer.DemoPrintConfigurationLabel()
        printer.DemoSetPrintMode("T"c, "N"c)
        printer.DemoSetPrintQuantity(3, 1, 2, "Y"c)
        printer.DemoCutter(12)
        Assert.Equal("~JD~JE^PON^POI^PW800^PR4,6,2~SD05~WC^MMT,N^PQ3,1,2,Y~TA012", Sent())
        ' The rate string is converted to a number. "fast" throws before anything is sent, so the
        ' output is unchanged.
        Assert.Throws(Of InvalidCastException)(Function() printer.DemoSetPrintRate(4, "fast", 2))
        Assert.Equal("~JD~JE^PON^POI^PW800^PR4,6,2~SD05~WC^MMT,N^PQ3,1,2,Y~TA012", Sent())
    End Sub

    <Fact>
    Public Sub SendsRfidCommands()
        Connect()
        printer.DemoRfidWrite("H"c, 0, 4, "E"c, "1234")
        printer.DemoRfidRead("H"c, 0, 8, "E"c, "tag:", ";")
        printer.DemoRfidReadEmpty()
        printer.DemoRfidCalibration()
        printer.DemoRfidCorrectXpdnrPosition("start", "end", "B20", "F42", "M"c)
        printer.DemoRfidReturnHostDatalog()
        ' Only the first 3 values of the array are used.
        printer.DemoRfidDefineDataStruct(96, New Integer() {8, 40, 48, 7}, 3)
        printer.DemoRfidRetryCount(2)
        ' Integer arguments such as 80, 72, 76 and 69 are character codes: P, H, L and E.
        printer.DemoRfidSetParameters(2, 80)
        printer.DemoRfidSetPowerLevel(72, 76, 1)
        printer.DemoRfidSetLockTagAndPassword("1234ABCD", 69, "L"c)
        printer.DemoRfidReadChipSerialization()
        Assert.Equal("^RFW,H,0,4,E^FD1234^FS^RFR,H,0,8,E^FN1^FS^HV1,,tag:,;^FS^RFR^FS^HR^HRstart,end,B20,F42,M~HL" &
                     "^RB96,8,40,48^RR2^RS2,,,,P^RWH,L,1^RZ1234ABCD,E,L^RU", Sent())
    End Sub

    <Fact>
    Public Sub ReadsFirmwareVersion()
        Connect("V60.19.15Z" & vbCrLf & "next")
        Dim version(127) As Byte
        Assert.Equal(0, printer.DemoGetPrinterFirmwareVersion(version))
        ' Thirteen bytes cover the ten-character version, CR, LF and a zero byte, so "next" is not
        ' copied. The request sent is ~HI.
        Assert.Equal("V60.19.15Z" & vbCrLf & ChrW(0), System.Text.Encoding.ASCII.GetString(version, 0, 13))
        Assert.Equal("~HI", Sent())
    End Sub
End Class
