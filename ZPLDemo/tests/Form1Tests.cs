/*
 * Runs Form1 in-process, clicks one named button per case and compares the full text of a
 * temporary file, whose path is put in ZPL_SDK_USB, with an exact expected string. xUnit builds a
 * new instance for every test and theory row, so each case gets its own empty file, which Dispose
 * removes.
 */
using System;
using System.IO;
using System.Windows.Forms;
using Xunit;

namespace ZPLDemo.Tests
{
    /// <summary>
    /// Clicks Form1's buttons with the printer stand-in set, so no MessageBox path is taken, and
    /// reads what reached the printer file.
    /// </summary>
    public class Form1Tests : IDisposable
    {
        /// <summary>
        /// GetTempFileName creates the file empty, so a button that sends nothing yields an empty
        /// string rather than a missing file.
        /// </summary>
        private readonly string usb = Path.GetTempFileName();

        public Form1Tests()
        {
            // The variable is process-wide, so each new instance overwrites it with its own path.
            Environment.SetEnvironmentVariable("ZPL_SDK_USB", usb);
        }

        public void Dispose()
        {
            File.Delete(usb);
        }

        private string Click(string button)
        {
            using (Form1 form = new Form1())
            {
                // PerformClick raises Click only when the button can be selected, which needs the
                // form shown. Controls[button] searches only direct children, and an unknown name
                // gives null, so the call then throws.
                form.Show();
                ((Button)form.Controls[button]).PerformClick();
            }
            // The file is read after the form is disposed, so anything written while the form
            // closes is included.
            return File.ReadAllText(usb);
        }

        [Fact]
        public void Button1PrintsSampleLabel()
        {
            // Equal compares the whole file, so one extra, missing or reordered character fails
            // the test.
            Assert.Equal("~HS^XA~HI^HW*:*.FNT~SD20^PON^FO100,180^BY2^B7N,20,2,5,5,N^FD0010101101^FS"
                + "^FO100,300^BY3^B3N,Y,50,Y,Y^FD66886868^FS^FO100,400^BY3^B8N,60,Y,Y^FD90381010^FS"
                + "^FO100,500^BY3^B9N,50,N,N^FD001100^FS^FO100,600^BY3^BUN,50,Y,Y,N^FD47631664454^FS"
                + "^FO100,700^BY3^BSN,50,Y,Y^FD01234^FS^FO100,800^BQN,1,3^FDMM,N1000000001^FS^CI14"
                + "^FO100,900^AGN,40,40^FD你好^FS^FO300,900^AGN,40,40^FDhello^FS^FO500,900^AGN,40,40^FDこんにちは^FS"
                + "^FO100,1000^GC150,5,B^FS^FO300,1000^GE150,100,10,B^FS^FO500,1000^GD82,50,50,B,L^FS"
                + "^FO100,1200^GB100,100,60,B,3^FS^FO300,1200^GSN,200,200^FDA^FSSELFTEST\r\n"
                + "^MMC,Y~TA000^PQ1,1,1,Y^XZ", Click("button1"));
        }

        [Theory]
        [InlineData("buttonRFID_HL", "^XA~HL^XZ")]
        [InlineData("buttonRFID_HR", "^XA^HRstart,end,B20,F42,M^XZ")]
        [InlineData("buttonRFID_RB", "^XA^RB96,8,3,3,20,24,38^RFW,E,0,1,E^FD48,1,6,770289,10001025,1^FS^XZ")]
        [InlineData("buttonRFID_RR", "^XA^RR2^RFW,H,0,1,E^FD1234^FS^XZ")]
        [InlineData("buttonRFID_RS", "^XA^RS2,,,,P^XZ")]
        [InlineData("buttonRFID_RW", "^RWH,H,1")]
        [InlineData("buttonRFID_RZ", "^XA^RFW,H,0,1,E^FD112233445566778899001122^FS^RZ1234ABCD,E,L^XZ")]
        [InlineData("buttonRFID_RU", "^XA^RU^FO10,10^A0N,50,50^FDSerial Number: #H^FS^RFW,H,0,1,E^FD12#H^FS^XZ")]
        public void RfidButtonSendsItsFormat(string button, string format)
        {
            Assert.Equal(format, Click(button));
        }
    }
}
