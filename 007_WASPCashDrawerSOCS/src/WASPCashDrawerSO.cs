/*
 * A POS for .NET cash drawer service object that opens the drawer by writing a fixed byte sequence
 * to a serial port, with a fixed health reply and a DirectIO that echoes its input.
 */
using System.Linq;

namespace WASPCashDrawerSO_CS
{
    [Microsoft.PointOfService.ServiceObject(Microsoft.PointOfService.DeviceType.CashDrawer, "WASP Cash Drawer", "WELRAZO EMS WASP Cash Drawer SO", 1, 12)]
    public class WASPCashDrawerSO : Microsoft.PointOfService.BaseServiceObjects.CashDrawerBase
    {
        // Our serial port
        private System.IO.Ports.SerialPort sPort = new System.IO.Ports.SerialPort("COM1", 38400, System.IO.Ports.Parity.None, 8);

        protected override void OpenDrawerImpl()
        {
            // The port named by the device path replaces the COM1 default before each open.
            sPort.PortName = this.DevicePath;

            // Send the drawer-kick command to open the drawer
            sPort.Open();
            sPort.Write("\u001Bp\0\u0019\u001E");
            // Closing after every write means the port is held only while the drawer is being
            // opened.
            sPort.Close();
        }

        public override string CheckHealth(Microsoft.PointOfService.HealthCheckLevel level)
        {
            //Verify the State
            this.VerifyState(true, true);

            // The health level is ignored, so every level returns the same text.
            return this.CheckHealthText;
        }

        public override string CheckHealthText
        {
            get
            {
                this.VerifyState(false, false);

                //return "ok" or device dependent text.
                return "ok";
            }
        }

        public override Microsoft.PointOfService.DirectIOData DirectIO(int command, int data, object obj)
        {
            // The command is ignored, and data and obj are handed back unchanged.
            return new Microsoft.PointOfService.DirectIOData(data, obj);
        }
    }
}
