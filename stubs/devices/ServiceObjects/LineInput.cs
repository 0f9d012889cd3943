// Part of the stand-ins for the scanner's and the card reader's service objects, which come with
// the devices: reads lines ending in CR or LF from the device path (a pty whose other end a person
// types into), queues them, and hands on one at a time while the device and its data events are
// enabled. Handing one on clears DataEventEnabled, as a POS data event does.
using System;
using System.Collections.Generic;
using System.IO;
using System.Threading;

namespace StandInServiceObjects
{
    internal sealed class LineInput
    {
        private readonly Action<byte[]> deliver;
        private readonly Queue<byte[]> lines = new Queue<byte[]>();
        private Stream stream;
        private bool deviceEnabled, dataEventEnabled;

        internal LineInput(Action<byte[]> deliver)
        {
            this.deliver = deliver;
        }

        internal void Open(string path)
        {
            stream = new FileStream(path, FileMode.Open, FileAccess.Read);
            new Thread(Read) { IsBackground = true }.Start(stream);
        }

        internal void Close()
        {
            stream.Dispose();
        }

        internal bool DeviceEnabled
        {
            get { return deviceEnabled; }
            set
            {
                deviceEnabled = value;
                Pump();
            }
        }

        internal bool DataEventEnabled
        {
            get { return dataEventEnabled; }
            set
            {
                dataEventEnabled = value;
                Pump();
            }
        }

        private void Read(object from)
        {
            var line = new List<byte>();
            try
            {
                int b;
                while ((b = ((Stream)from).ReadByte()) >= 0)
                {
                    if (b != '\r' && b != '\n')
                        line.Add((byte)b);
                    else if (line.Count > 0)
                    {
                        lock (lines)
                            lines.Enqueue(line.ToArray());
                        line.Clear();
                        Pump();
                    }
                }
            }
            catch (Exception e) when (e is IOException || e is ObjectDisposedException)
            {
                // The line went away, or the device was closed.
            }
        }

        private void Pump()
        {
            byte[] line;
            lock (lines)
            {
                if (!deviceEnabled || !dataEventEnabled || lines.Count == 0)
                    return;
                line = lines.Dequeue();
                dataEventEnabled = false;
            }
            deliver(line);
        }
    }
}
