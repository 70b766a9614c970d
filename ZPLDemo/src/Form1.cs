/*
 * Each button click runs one self-contained printer session through the static zpl_dll calls. It
 * creates a printer handle for a model string, opens the USB port, and wraps the commands between
 * ZPL_StartFormat and ZPL_EndFormat. It then closes the port and destroys the handle, in that
 * order. Every handler makes its own zpl_dll instance only to hold the handle in obj.printer, so
 * handlers share no state and each click starts from nothing. button1 builds a full sample label,
 * and each RFIDTEXT_ handler sends one RFID command or a short group of them.
 */
using System;
using System.Windows.Forms;

namespace ZPLDemo
{
    public partial class Form1 : Form
    {
        /// <summary>
        /// InitializeComponent must run first so the nine buttons exist and their Click events are
        /// wired to the handlers below.
        /// </summary>
        public Form1()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Builds a demo label that mixes an image, barcodes, a QR code, multilingual text and
        /// graphics, then sets the print mode, cutter and quantity and sends it.
        /// </summary>
        private void button1_Click(object sender, EventArgs e)
        {
            int iRet;

            // Starts at 0 and is passed by reference so ZPL_GetPrinterStatus can write a status
            // value into it.
            int ipStatus = 0;
            // PrinterCreator fills obj.printer through ref, and every later call takes that
            // handle.
            zpl_dll obj = new zpl_dll();
            iRet = zpl_dll.PrinterCreator(ref obj.printer, "HM-T300 PRO");
            // A nonzero result means no handle was created; this handler returns without a
            // message, while the RFID handlers show one.
            if (iRet != 0)
            {
                return;
            }
            else
            {
                // When PortOpen fails, the handle exists but the port never opened, so only
                // PrinterDestroy runs before returning and PortClose is skipped.
                if ((zpl_dll.PortOpen(obj.printer, "USB")) != 0)
                {
                    MessageBox.Show("Usb Device not found.please confirm the target printer is connected and power on.");
                    iRet = zpl_dll.PrinterDestroy(obj.printer);
                    return;
                }   
            }
            // From here on each return code overwrites iRet unchecked, so every later step runs
            // whatever the earlier ones returned.
            iRet = zpl_dll.ZPL_GetPrinterStatus(obj.printer, ref ipStatus);
            // Everything sent until ZPL_EndFormat belongs to this one label format, so the label
            // commands must stay between the two calls.
            iRet = zpl_dll.ZPL_StartFormat(obj.printer);

            // A fixed 128-byte buffer is passed for the call to write the firmware version into;
            // the same size is used for the font list below.
            byte[] bFirmwareVersion = new byte[128];
            iRet = zpl_dll.ZPL_GetPrinterFirmwareVersion(obj.printer, bFirmwareVersion);

            byte[] bPrinterFonts = new byte[128];
            iRet = zpl_dll.ZPL_GetPrinterFonts(obj.printer, bPrinterFonts);

            iRet = zpl_dll.ZPL_SetPrintDarkness(obj.printer, 20);
            
            iRet = zpl_dll.ZPL_SetPrintOrientation(obj.printer, 0);

            //image
            iRet = zpl_dll.ZPL_PrintImage(obj.printer, 100, 30, "D:\\1.bmp");

            // Every element sits at x 100, and the barcode rows move down in steps of 100 from y
            // 300 to 800, so their rows do not overlap.
            iRet = zpl_dll.ZPL_Pdf417(obj.printer, 100, 180, 0, 2, 20, 2, 5, 5, 'N', "0010101101");

            iRet = zpl_dll.ZPL_BarCode39(obj.printer, 100, 300, 0, 3, 50, 'Y', 'Y', 'Y', "66886868");

            iRet = zpl_dll.ZPL_CodeEan8(obj.printer, 100, 400, 0, 3, 60, 'Y', 'Y',  "90381010");

            iRet = zpl_dll.ZPL_UpceCode(obj.printer, 100, 500, 0, 3, 50, 'N', 'N', "001100");

            iRet = zpl_dll.ZPL_UpcaBarcode(obj.printer, 100, 600, 0, 3, 50, 'Y', 'Y', 'N', "47631664454");

            iRet = zpl_dll.ZPL_UpcExtensions(obj.printer, 100, 700, 0, 3, 50, 'Y', 'Y', "01234");

            iRet = zpl_dll.ZPL_QRCode(obj.printer, 100, 800, 0, 1, 3, 'M', 'M', 'N', "1000000001");
            
            // Issued before the three ZPL_Text calls so they follow it in the format; the strings
            // sit on one row at x 100, 300 and 500.
            iRet = zpl_dll.ZPL_SetChangeFontEncoding(obj.printer, 14);
            
            //text UNIcode
            iRet = zpl_dll.ZPL_Text(obj.printer, 100, 900, 16, 0, 40, 40, "你好");
            iRet = zpl_dll.ZPL_Text(obj.printer, 300, 900, 16, 0, 40, 40, "hello");
            iRet = zpl_dll.ZPL_Text(obj.printer, 500, 900, 16, 0, 40, 40, "こんにちは");

            //Command __ Printing ^GC graphic circle
            iRet = zpl_dll.ZPL_GraphicCircle(obj.printer, 100, 1000, 150, 5);

            //Command __ Printing ^GE graphic ellipse
            iRet = zpl_dll.ZPL_GraphicEllipse(obj.printer, 300, 1000, 150, 100, 10);

            //Command __ Printing ^GD graphic diagonal line
            iRet = zpl_dll.ZPL_GraphicDiagonalLine(obj.printer, 500, 1000, 82, 50, 50, 20);

            //Command __ Printing ^GB graphic box
            iRet = zpl_dll.ZPL_GraphicBox(obj.printer, 100, 1200, 100, 100, 60, 3);

            //Command __ Printing ^GS graphic symbol
            iRet = zpl_dll.ZPL_GraphicSymbol(obj.printer, 300, 1200, 0, 200, 200, "A");

            // The count 10 passed next matches bSend.Length, and the same array is also given as
            // the read buffer with a read length of 0.
            byte[] bSend = { 0x53, 0x45, 0x4C, 0x46, 0x54, 0x45, 0x53, 0x54, 0x0D, 0x0A };
            iRet = zpl_dll.DirectIO(obj.printer, bSend, 10, bSend, 0, ref iRet);

            // Print mode, cutter and quantity come after all drawing commands but still before
            // ZPL_EndFormat, so they fall inside the same format.
            iRet = zpl_dll.ZPL_SetPrintMode(obj.printer, 'C', 'Y');

            // cutter parameter
            iRet = zpl_dll.ZPL_Cutter(obj.printer, 0);

            iRet = zpl_dll.ZPL_SetPrintQuantity(obj.printer, 1, 1, 1, 'Y');


            //finisth commands  output
            iRet = zpl_dll.ZPL_EndFormat(obj.printer);

            // Teardown mirrors setup: the port is closed before the handle that owns it is
            // destroyed.
            iRet = zpl_dll.PortClose(obj.printer);
            iRet = zpl_dll.PrinterDestroy(obj.printer);


        }
        /// <summary>
        /// Sends the single ZPL_RfidReturnHostDatalog command inside a format, using the same
        /// create, open, close and destroy sequence as the other RFID handlers.
        /// </summary>
        private void RFIDTEXT_HL(object sender, EventArgs e)
        {
            int iRet;
          
            zpl_dll obj = new zpl_dll();
            iRet = zpl_dll.PrinterCreator(ref obj.printer, "HT300"); 
            if (iRet != 0)
            {
                // Unlike button1, a failed PrinterCreator here is reported to the user before
                // returning.
                MessageBox.Show("Printer Device not found.");
                return;
            }
            else
            {
                if ((zpl_dll.PortOpen(obj.printer, "USB") != 0))
                {
                    MessageBox.Show("Usb Device not found.please confirm the target printer is connected and power on.");
                    iRet = zpl_dll.PrinterDestroy(obj.printer);
                    return;
                }
            }
            iRet = zpl_dll.ZPL_StartFormat(obj.printer);
            iRet = zpl_dll.ZPL_RfidReturnHostDatalog(obj.printer);

            iRet = zpl_dll.ZPL_EndFormat(obj.printer);
            iRet = zpl_dll.PortClose(obj.printer);
            iRet = zpl_dll.PrinterDestroy(obj.printer);
        }
             
        /// <summary>
        /// Passes two marker strings, two position strings and the model character, all converted
        /// to char arrays, to ZPL_RfidCorrectXpdnrPosition.
        /// </summary>
        private void RFIDTEXT_HR(object sender, EventArgs e)
        {
            string startStr = "start";
            string endStr = "end";
            string startPosition = "B20";
            string endPosition = "F42";
            char model = 'M';
            int iRet;
            zpl_dll obj = new zpl_dll();
            iRet = zpl_dll.PrinterCreator(ref obj.printer, "HT300"); 
            if (iRet != 0)
            {
                MessageBox.Show("Printer Device not found.");
                return;
            }
            else
            {
                if ((zpl_dll.PortOpen(obj.printer, "USB")) != 0)
                {
                    MessageBox.Show("Usb Device not found.please confirm the target printer is connected and power on.");
                    iRet = zpl_dll.PrinterDestroy(obj.printer);
                    return;
                }
            }

            iRet = zpl_dll.ZPL_StartFormat(obj.printer);
            iRet = zpl_dll.ZPL_RfidCorrectXpdnrPosition(obj.printer,startStr.ToCharArray(),endStr.ToCharArray(),startPosition.ToCharArray(),endPosition.ToCharArray(),model);
            iRet = zpl_dll.ZPL_EndFormat(obj.printer);
            iRet = zpl_dll.PortClose(obj.printer);
            iRet = zpl_dll.PrinterDestroy(obj.printer);
        }
       
        /// <summary>
        /// Defines a six-field data structure and then writes one value per field within the same
        /// format, so the structure is in place before the write.
        /// </summary>
        private void RFIDTEXT_RB(object sender, EventArgs e)
        {
            int iRet;
            zpl_dll obj = new zpl_dll();
            iRet = zpl_dll.PrinterCreator(ref obj.printer, "HT300"); 
            if (iRet != 0)
            {
                MessageBox.Show("Printer Device not found.");
                return;
            }
            else
            {
                if ((zpl_dll.PortOpen(obj.printer, "USB")) != 0)
                {
                    MessageBox.Show("Usb Device not found.please confirm the target printer is connected and power on.");
                    iRet = zpl_dll.PrinterDestroy(obj.printer);
                    return;
                }
            }

            // The six widths in ipSplit add up to 8+3+3+20+24+38 = 96, which is 0x0060, the value
            // of totalWidth. Keep the two in step if a field width changes.
            int totalWidth = 0x0060;
            int[] ipSplit = { 0x08, 0x03,0x03,0x14,0x18,0x26};

            iRet = zpl_dll.ZPL_StartFormat(obj.printer);
            // ipSplit.Length passes the field count, 6, alongside the widths array.
            iRet = zpl_dll.ZPL_RfidDefineDataStruct(obj.printer, totalWidth, ipSplit, ipSplit.Length);
            // The six comma-separated values (48, 1, 6, 770289, 10001025, 1) line up one-to-one
            // with the six widths in ipSplit.
            string fieldValues ="48,1,6,770289,10001025,1";
            // This write passes 'E' as its first character, right after the data structure
            // definition, while the RR, RZ and RU handlers pass 'H'.
            iRet = zpl_dll.ZPL_RfidWrite(obj.printer, 'E', 0, 1, 'E', fieldValues.ToCharArray());
            iRet = zpl_dll.ZPL_EndFormat(obj.printer);
            iRet = zpl_dll.PortClose(obj.printer);
            iRet = zpl_dll.PrinterDestroy(obj.printer);
        }
        /// <summary>
        /// Sets a retry count of 2 in the format before writing the four-character tag data, so the
        /// count comes ahead of the write it is meant to govern.
        /// </summary>
        private void RFIDTEXT_RR(object sender, EventArgs e)
        {
            int iRet;
            zpl_dll obj = new zpl_dll();
            int retryCount = 2;
            iRet = zpl_dll.PrinterCreator(ref obj.printer, "HT300"); 
            if (iRet != 0)
            {
                MessageBox.Show("Printer Device not found.");
                return;
            }
            else
            {
                if ((zpl_dll.PortOpen(obj.printer, "USB")) != 0)
                {
                    MessageBox.Show("Usb Device not found.please confirm the target printer is connected and power on.");
                    iRet = zpl_dll.PrinterDestroy(obj.printer);
                    return;
                }
            }

            iRet = zpl_dll.ZPL_StartFormat(obj.printer);
            iRet = zpl_dll.ZPL_RfidRetryCount(obj.printer, retryCount);
            string tagData ="1234";
            iRet = zpl_dll.ZPL_RfidWrite(obj.printer, 'H', 0, 1, 'E', tagData.ToCharArray());
            iRet = zpl_dll.ZPL_EndFormat(obj.printer);
            iRet = zpl_dll.PortClose(obj.printer);
            iRet = zpl_dll.PrinterDestroy(obj.printer);
        }

        /// <summary>
        /// Sends only ZPL_RfidSetParameters, with tagNum 2 and errorAct 80, inside a format.
        /// </summary>
        private void RFIDTEXT_RS(object sender, EventArgs e)
        {

            int iRet;
            zpl_dll obj = new zpl_dll();
            int tagNum = 2;
            int errorAct = 80;
            iRet = zpl_dll.PrinterCreator(ref obj.printer, "HT300"); 
            if (iRet != 0)
            {
                MessageBox.Show("Printer Device not found.");
                return;
            }
            else
            {
                if ((zpl_dll.PortOpen(obj.printer, "USB")) != 0)
                {
                    MessageBox.Show("Usb Device not found.please confirm the target printer is connected and power on.");
                    iRet = zpl_dll.PrinterDestroy(obj.printer);
                    return;
                }
            }

            iRet = zpl_dll.ZPL_StartFormat(obj.printer);
            iRet = zpl_dll.ZPL_RfidSetParameters(obj.printer, tagNum, errorAct);
            iRet = zpl_dll.ZPL_EndFormat(obj.printer);
            iRet = zpl_dll.PortClose(obj.printer);
            iRet = zpl_dll.PrinterDestroy(obj.printer);
        }

        /// <summary>
        /// Sends the read power, write power and antenna values straight after the port opens;
        /// unlike the other handlers it issues no ZPL_StartFormat or ZPL_EndFormat.
        /// </summary>
        private void RFIDTEXT_RW(object sender, EventArgs e)
        {
            int iRet;

            int readPower = 72;
            int writePower = 72;
            int antennaType = 1;
            zpl_dll obj = new zpl_dll();
            iRet = zpl_dll.PrinterCreator(ref obj.printer,"HT300"); 
            if (iRet != 0)
            {
                MessageBox.Show("Printer Device not found.");
                return;
            }
            else
            {
                if ((zpl_dll.PortOpen(obj.printer, "USB")) != 0)
                {
                    MessageBox.Show("Usb Device not found.please confirm the target printer is connected and power on.");
                    iRet = zpl_dll.PrinterDestroy(obj.printer);
                    return;
                }

            }

            iRet = zpl_dll.ZPL_RfidSetPowerLevel(obj.printer,readPower,writePower,antennaType);

            iRet = zpl_dll.PortClose(obj.printer);
            iRet = zpl_dll.PrinterDestroy(obj.printer);

        }
        /// <summary>
        /// Writes 24 characters of tag data and then sends the lock command with the password,
        /// memory block 69 and lock type 'L', both in the same format, so the lock follows the
        /// write.
        /// </summary>
        private void RFIDTEXT_RZ(object sender, EventArgs e)
        {
            int iRet;
            string password = "1234ABCD";
            string tagData = "112233445566778899001122";
            int memoryBlock = 69;
            char lockType = 'L';

            zpl_dll obj = new zpl_dll();
            iRet = zpl_dll.PrinterCreator(ref obj.printer, "HT300"); 
            if (iRet != 0)
            {
                MessageBox.Show("Printer Device not found.");
                return;
            }
            else
            {
                if ((zpl_dll.PortOpen(obj.printer, "USB")) != 0)
                {
                    MessageBox.Show("Usb Device not found.please confirm the target printer is connected and power on.");
                    iRet = zpl_dll.PrinterDestroy(obj.printer);
                    return;
                }
            }

            iRet = zpl_dll.ZPL_StartFormat(obj.printer);
            iRet = zpl_dll.ZPL_RfidWrite(obj.printer, 'H', 0, 1, 'E', tagData.ToCharArray());

            iRet = zpl_dll.ZPL_RfidSetLockTagAndPassword(obj.printer, password.ToCharArray(), memoryBlock, lockType);
            iRet = zpl_dll.ZPL_EndFormat(obj.printer);

            iRet = zpl_dll.PortClose(obj.printer);
            iRet = zpl_dll.PrinterDestroy(obj.printer);
        }
        /// <summary>
        /// Sends ZPL_RfidReadChipSerialization first, then a scalable-font text line and a tag
        /// write; both the label text and the tag data contain "#H".
        /// </summary>
        private void RFIDTEXT_RU(object sender, EventArgs e)
        {
            int iRet;
            string labelText = "Serial Number: #H";
            string tagData = "12#H";
           
            zpl_dll obj = new zpl_dll();
            iRet = zpl_dll.PrinterCreator(ref obj.printer, "HT300"); 
            if (iRet != 0)
            {
                MessageBox.Show("Printer Device not found.");
                return;
            }
            else
            {
                if ((zpl_dll.PortOpen(obj.printer, "USB")) != 0)
                {
                    MessageBox.Show("Usb Device not found.please confirm the target printer is connected and power on.");
                    iRet = zpl_dll.PrinterDestroy(obj.printer);
                    return;
                }
            }

            iRet = zpl_dll.ZPL_StartFormat(obj.printer);
            iRet = zpl_dll.ZPL_RfidReadChipSerialization(obj.printer);
            // The text goes at x 10, y 10, and its characters are passed as a char array like the
            // RFID string arguments.
            iRet = zpl_dll.ZPL_ScalableFontText(obj.printer, 10, 10, '0',78,50, 50, labelText.ToCharArray());
            iRet = zpl_dll.ZPL_RfidWrite(obj.printer, 'H', 0, 1, 'E', tagData.ToCharArray());
            iRet = zpl_dll.ZPL_EndFormat(obj.printer);
            
            iRet = zpl_dll.PortClose(obj.printer);
            iRet = zpl_dll.PrinterDestroy(obj.printer);
        }
      

        public void CallBackfun()
        { }
       


       
    }
}
