/*
 * Drives a scale over a serial line as a point-of-service Scale device. One SerialPort is shared
 * by ReadWeight, ZeroScale and CheckHealth. Open opens it under the name from DevicePath and Close
 * closes it. Each of the three sends a one-letter command ended by a carriage return, sleeps one
 * second, then reads the reply up to an ETX character (0x03). Open must therefore run before any
 * of them, and each such call blocks for at least a second. Many other members return fixed values
 * or throw NotImplementedException.
 */
using System;
using System.Linq;
using Microsoft.PointOfService;
using System.IO.Ports;

/* 
 * Scale Service Object for EMS
 * Supports control of Avery Berkel Type 6710
 */
namespace AveryBerkel6710SO_CS
{
    /// <summary>
    /// Registers the class as a Scale service object; the trailing 1 and 12 are the major and minor
    /// version numbers given to the attribute.
    /// </summary>
    [ServiceObject(DeviceType.Scale, "Avery Berkel 6710 Scale", "WELRAZO EMS AB 6710 Scale SO", 1, 12)]

    public class AveryBerkel6710SO: Scale
    {
        /// <summary>
        /// The line settings are fixed here: 9600 baud, even parity, seven data bits and one stop
        /// bit. COM1 is only the initial name, because Open replaces it with DevicePath before
        /// opening.
        /// </summary>
        protected SerialPort sPort = new SerialPort("COM1", 9600, Parity.Even, 7, StopBits.One);

        #region Public Properties

        /// <summary>
        /// Only synchronous mode is offered: ReadWeight blocks its caller and returns the weight
        /// directly rather than raising DataEvent.
        /// </summary>
        public override bool AsyncMode
        {
            get
            {
                return false;
            }
            set
            {
                throw new NotImplementedException();
            }
        }


        public override bool AutoDisable
        {
            get
            {
                return false;
            }
            set
            {
                throw new NotImplementedException();
            }
        }

        public override bool CapDisplay
        {
            get
            {
                return false;
            }
        }

        public override bool CapDisplayText
        {
            get
            {
                return false;
            }
        }

        public override bool CapPriceCalculating
        {
            get
            {
                return false;
            }
        }

        public override bool CapTareWeight
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// The only capability reported as true, matching ZeroScale, which sends a zero command to
        /// the device.
        /// </summary>
        public override bool CapZeroScale
        {
            get
            {
                return true;
            }
        }

        public override int MaxDisplayTextChars
        {
            get
            {
                return 0;
            }
        }

        /// <summary>
        /// A limit of 30 in the unit that WeightUnit reports, so 30 pounds.
        /// </summary>
        public override decimal MaximumWeight
        {
            get
            {
                return 30;
            }
        }

        /// <summary>
        /// The timeout covers only the read after the fixed one-second wait, so a call can block
        /// for up to timeout plus 1000 ms. For example, a timeout of 2000 can hold the caller for
        /// about three seconds.
        /// </summary>
        public override decimal ReadWeight(int timeout)
        {
            char[] buff = new char[16];
            decimal wt = 0;
            
            // W is the weight command; like every command sent here it is a single letter followed
            // by a carriage return.
            sPort.Write("W" + '\r');
            // Avery demo in C# say 1000ms to wake up the terminal :(
            System.Threading.Thread.Sleep(1000);
            // After that wait, the reply must end within timeout milliseconds.
            sPort.ReadTimeout = timeout;
            // ReadTo returns everything up to the ETX character (0x03) and drops the ETX
            // itself. Element 0 of the reply is never inspected; the status and weight fields
            // start at index 1. A failed read is passed on, so callers can tell it from a
            // status-only reply (-1).
            buff = sPort.ReadTo(((char)(0x3)).ToString()).ToArray();
            // Characters 1 to 3 of the reply form the status code. Both recognised codes give the
            // same -1, so a caller cannot tell motion from over capacity.
            if ((buff[1].ToString() + buff[2].ToString() + buff[3].ToString()) == "S10")
            {//In Motion
                return -1;
            }
            else if ((buff[1].ToString() + buff[2].ToString() + buff[3].ToString()) == "S11")
            {//Over Capacity
                return -1;
            }
            else
            {
                // Six characters from index 1 are parsed as the weight, so a reply of "01.250"
                // gives 1.250 whatever the culture. The result is in the unit reported by WeightUnit.
                // A reply that is not numeric makes decimal.Parse throw FormatException; it does not
                // return -1.
                wt = decimal.Parse(buff[1].ToString() + buff[2].ToString() + buff[3].ToString() + buff[4].ToString() + buff[5].ToString() + buff[6].ToString(), System.Globalization.CultureInfo.InvariantCulture);
                return wt;
            }
        }

        public override decimal SalesPrice
        {
            get
            {
                return 0;
            }
        }

        public override decimal TareWeight
        {
            get
            {
                return 0;
            }
            set
            {
                throw new NotImplementedException();
            }
        }

        public override decimal UnitPrice
        {
            get
            {
                return 0;
            }
            set
            {
                throw new NotImplementedException();
            }
        }

        /// <summary>
        /// Fixed to pounds. ReadWeight does no conversion, so its parsed number is taken to be in
        /// this unit.
        /// </summary>
        public override WeightUnit WeightUnit
        {
            get
            {
                return WeightUnit.Pound;
            }
        }

        /// <summary>
        /// Sends Z and discards the reply without checking its status. If no ETX arrives within the
        /// second set below, ReadTo throws a TimeoutException to the caller.
        /// </summary>
        public override void ZeroScale()
        {
            sPort.Write("Z" + '\r');
            // The scale answers the zero command. Its reply is read after the wait, so the next
            // command does not take it for its own; it must end within one more second.
            System.Threading.Thread.Sleep(1000);
            // Each command sets its own read timeout before reading, so no call depends on the
            // value another one left behind.
            sPort.ReadTimeout = 1000;
            sPort.ReadTo(((char)(0x3)).ToString());
        }

        #endregion Public Properties

        #region CheckHealth Methods

        /// <summary>
        /// Sends S and maps the three status characters at indexes 1 to 3 to a code string; the
        /// level argument is not used. If the status matches none of the checks, the result stays
        /// "ok".
        /// </summary>
        public override string CheckHealth(HealthCheckLevel level)
        {
            // Seven elements keep indexes 1 to 3 readable when the read fails and the array is not
            // replaced. In that case they hold NUL characters, no comparison matches, and "15" is
            // returned.
            char[] buff = new char[7];
            String health = "ok";
         
            sPort.Write("S" + '\r');
            System.Threading.Thread.Sleep(1000);
            sPort.ReadTimeout = 1000;
            // Any exception from the read is caught here, not only a timeout, and is recorded as
            // "15".
            try
            {
                buff = sPort.ReadTo(((char)(0x3)).ToString()).ToArray();
            }
            catch (Exception)
            {//timeout error
                health = "15";
            }
            // The checks run in order and the first match wins; for example, a reply whose
            // characters 1 to 3 are S20 returns "13".
            if ((buff[1].ToString() + buff[2].ToString() + buff[3].ToString()) == "S10")
            {//In Motion
                health = "12";
            }
            else if ((buff[1].ToString() + buff[2].ToString() + buff[3].ToString()) == "S20")
            {//Stable At Zero
                health = "13";
            }
            else if ((buff[1].ToString() + buff[2].ToString() + buff[3].ToString()) == "S00")
            {//Stable Not At Zero
                health = "11";
            }
            else if ((buff[1].ToString() + buff[2].ToString() + buff[3].ToString()) == "S00")
            {//Communications OK
                health = "201";
            }
            return health;
        }

        /// <summary>
        /// Each read of this property sends a new status command, so it blocks for at least one
        /// second and its result is a code string rather than prose.
        /// </summary>
        public override string CheckHealthText
        {
            get
            {
                return CheckHealth(HealthCheckLevel.Internal);
            }
        }

        #endregion CheckHealth Methods

        #region Data Methods

        public override void ClearInput()
        {
            throw new NotImplementedException();
        }

        public override int DataCount
        {
            get
            {
                return 0;
            }
        }

        public override event DataEventHandler DataEvent;

        public override bool DataEventEnabled
        {
            get
            {
                return false;
            }
            set
            {
                throw new NotImplementedException();
            }
        }
        #endregion Data Methods

        #region Device Services Methods
        public override void DisplayText(string data)
        {
            throw new NotImplementedException();
        }

        public override event DeviceErrorEventHandler ErrorEvent;

        public override PowerReporting CapPowerReporting
        {
            get
            {
                throw new NotImplementedException();
            }
        }
        #endregion Device Services Methods

        #region Device Common Methods
        public override bool CapStatisticsReporting
        {
            get
            {
                return false;
            }
        }

        public override bool CapUpdateStatistics
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Nothing is done on claim, and Claimed always reports true, so claiming never fails here.
        /// </summary>
        public override void Claim(int timeout)
        {
        }

        public override bool Claimed
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// Closes the shared port; after this, ReadWeight, ZeroScale and CheckHealth cannot use the
        /// port until Open runs again.
        /// </summary>
        public override void Close()
        {
            this.sPort.Close();
        }

        public override string DeviceDescription
        {
            get 
            {
                throw new NotImplementedException();
            }
        }

        /// <summary>
        /// Always reports enabled, and the setter ignores its value, so enabling or disabling has
        /// no effect on the port.
        /// </summary>
        public override bool DeviceEnabled
        {
            get 
            { 
                return true; 
            }
            set
            {
            }
        }

        public override string DeviceName
        {
            get 
            { 
                return "Avery Berkel 6710"; 
            }
        }

        public override DirectIOData DirectIO(int command, int data, object obj)
        {
            throw new NotImplementedException();
        }

        public override event DirectIOEventHandler DirectIOEvent;

        public override bool FreezeEvents
        {
            get
            {
                throw new NotImplementedException();
            }
            set
            {
                throw new NotImplementedException();
            }
        }

        public override PowerNotification PowerNotify
        {
            get
            {
                throw new NotImplementedException();
            }
            set
            {
                throw new NotImplementedException();
            }
        }

        public override PowerState PowerState
        {
            get
            {
                throw new NotImplementedException();
            }
        }

        public override void Release()
        {
        }

        public override void ResetStatistic(string statistic)
        {
            throw new NotImplementedException();
        }

        public override void ResetStatistics(string[] statistics)
        {
            throw new NotImplementedException();
        }

        public override void ResetStatistics(StatisticCategories statistics)
        {
            throw new NotImplementedException();
        }

        public override void ResetStatistics()
        {
            throw new NotImplementedException();
        }

        public override string RetrieveStatistic(string statistic)
        {
            throw new NotImplementedException();
        }

        public override string RetrieveStatistics(string[] statistics)
        {
            throw new NotImplementedException();
        }

        public override string RetrieveStatistics(StatisticCategories statistics)
        {
            throw new NotImplementedException();
        }

        public override string RetrieveStatistics()
        {
            throw new NotImplementedException();
        }

        public override string ServiceObjectDescription
        {
            get { return "Scale"; }
        }

        public override ControlState State
        {
            get
            {
                throw new NotImplementedException();
            }
        }

        public override event StatusUpdateEventHandler StatusUpdateEvent;

        public override void UpdateStatistic(string name, object value)
        {
            throw new NotImplementedException();
        }

        public override void UpdateStatistics(StatisticCategories statistics, object value)
        {
            throw new NotImplementedException();
        }

        public override void UpdateStatistics(Statistic[] statistics)
        {
            throw new NotImplementedException();
        }
        #endregion Device Common Methods

        #region CommonMethods
        //Note: Open sets the port name and defaults to COM1 in case the port is something else
        public override void Open()
        {
            // The name can only change while the port is closed, so calling Open a second time
            // without Close throws from SerialPort.
            sPort.PortName = this.DevicePath;
            // Opens with the line settings fixed in the field initializer; every command method
            // relies on this having succeeded.
            sPort.Open();
        }
        #endregion CommonMethods
    }
}
