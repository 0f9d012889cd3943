// Stand-in for the scanner's service object, which comes with the device: each line typed on the
// device path is a scan. ScanData holds it, and ScanDataLabel too while DecodeData is true.
using System;
using Microsoft.PointOfService;

namespace StandInServiceObjects
{
    [ServiceObject(DeviceType.Scanner, "Stand-in Scanner", "Scanner reading lines from its device path", 1, 12)]
    public class ScannerStandIn : Scanner
    {
        private readonly LineInput input;
        private byte[] scan = new byte[0];

        public ScannerStandIn()
        {
            input = new LineInput(line =>
            {
                scan = line;
                RaiseEvent(DataEvent, new DataEventArgs());
            });
        }

        public override event DataEventHandler DataEvent;

        public override void Open() => input.Open(DevicePath);
        public override void Close() => input.Close();

        /// <summary>One program at a time uses a stand-in line: there is nobody to claim it from.</summary>
        public override void Claim(int timeout) { }
        public override void Release() { }

        public override bool DeviceEnabled { get => input.DeviceEnabled; set => input.DeviceEnabled = value; }
        public override bool DataEventEnabled { get => input.DataEventEnabled; set => input.DataEventEnabled = value; }
        public override bool DecodeData { get; set; }
        public override byte[] ScanData => scan;
        public override byte[] ScanDataLabel => DecodeData ? scan : new byte[0];

        public override string CheckHealth(HealthCheckLevel level) => throw new NotSupportedException();
        public override string CheckHealthText => throw new NotSupportedException();
        public override DirectIOData DirectIO(int command, int data, object obj) => throw new NotSupportedException();
    }
}
