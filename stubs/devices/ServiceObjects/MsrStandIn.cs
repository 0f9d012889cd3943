// Stand-in for the card reader's service object, which comes with the device: each line typed on
// the device path is a swipe, whose text is the card's track 2 data.
using System;
using Microsoft.PointOfService;

namespace StandInServiceObjects
{
    [ServiceObject(DeviceType.Msr, "Stand-in Msr", "Card reader reading lines from its device path", 1, 12)]
    public class MsrStandIn : Msr
    {
        private readonly LineInput input;
        private byte[] track2 = new byte[0];

        public MsrStandIn()
        {
            input = new LineInput(line =>
            {
                track2 = line;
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
        public override byte[] Track2Data => track2;

        public override string CheckHealth(HealthCheckLevel level) => throw new NotSupportedException();
        public override string CheckHealthText => throw new NotSupportedException();
        public override DirectIOData DirectIO(int command, int data, object obj) => throw new NotSupportedException();
    }
}
