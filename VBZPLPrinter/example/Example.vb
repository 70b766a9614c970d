''' <summary>
''' Prints one small label through DemoPrinter, asks the printer's firmware version, and
''' prints each return code.
''' </summary>
Module Example
    Sub Main()
        Dim printer As New DemoPrinter()
        ' Calls follow the order the tests use: create, open the port, send a format between start
        ' and end, then close and destroy. Each return code is printed, and 0 means success.
        Console.WriteLine("create: " & printer.DemoPrinterCreator("HM-T300 PRO"))
        Console.WriteLine("open: " & printer.DemoPortOpen("USB"))
        Console.WriteLine("start: " & printer.DemoStartFormat())
        Console.WriteLine("text: " & printer.DemoText(50, 50, 0, 0, 30, 30, "Hello"))
        Console.WriteLine("barcode: " & printer.DemoBarCode39(50, 100, 0, 2, 60, "Y"c, "N"c, "N"c, "12345678"))
        Console.WriteLine("box: " & printer.DemoGraphicBox(30, 30, 400, 200, 3, 0))
        Console.WriteLine("end: " & printer.DemoEndFormat())
        Dim version(127) As Byte
        ' Version(127) is a 128-byte buffer; the reply's trailing NUL, CR and LF characters are
        ' trimmed before printing.
        Console.WriteLine("firmware: " & printer.DemoGetPrinterFirmwareVersion(version) & " " & System.Text.Encoding.ASCII.GetString(version).TrimEnd(ChrW(0), ChrW(13), ChrW(10)))
        Console.WriteLine("close: " & printer.DemoPortClose())
        Console.WriteLine("destroy: " & printer.DemoPrinterDestroy())
    End Sub
End Module
