// Stand-in for the SigCard ActiveX control (ProgId SigCard1.SigCard) and its magnetic stripe
// reader, which can't be had here. COM port N is the device DIR/COMN, where DIR is the folder named
// by the SIGCARD_PORTS environment variable (/dev when unset); a pty made by socat serves as reader.
namespace SigCardStub {
    using System;
    using System.IO;
    using System.Runtime.InteropServices;
    using System.Text;
    using System.Threading;

    [ProgId("SigCard1.SigCard")]
    public class SigCardStandIn : SigCard1.SigCard {

        private short comPort = 1;

        private FileStream reader;

        private Thread readerThread;

        private readonly StringBuilder cardData = new StringBuilder();

        public event SigCard1.__SigCard_CardReceivedEventHandler CardReceived;

        public short MSRType { get; set; }

        public virtual void _VtblGap7_482() {
        }

        public void SetComPort(ref short portnum) {
            comPort = portnum;
        }

        public object GetComPort() {
            return comPort;
        }

        public object GetCardState() {
            return (short)(reader == null ? 0 : 1);
        }

        public short SetCardState(ref short state) {
            if (reader != null) {
                // A read still pending on the old stream would take the next piece of a reopened port.
                reader.Dispose();
                readerThread.Abort();
                reader = null;
            }
            if (state != 1) {
                return 0;
            }
            string folder = Environment.GetEnvironmentVariable("SIGCARD_PORTS") ?? "/dev";
            try {
                reader = new FileStream(Path.Combine(folder, "COM" + comPort), FileMode.Open, FileAccess.Read);
            }
            catch (Exception) {
                return 1;
            }
            FileStream stream = reader;
            SynchronizationContext context = SynchronizationContext.Current ?? new SynchronizationContext();
            readerThread = new Thread(() => Read(stream, context)) { IsBackground = true };
            readerThread.Start();
            return 0;
        }

        public object GetCardData() {
            lock (cardData) {
                string data = cardData.ToString();
                cardData.Clear();
                return data;
            }
        }

        private void Read(FileStream stream, SynchronizationContext context) {
            byte[] buffer = new byte[256];
            try {
                int count;
                while ((count = stream.Read(buffer, 0, buffer.Length)) > 0 && stream == reader) {
                    lock (cardData) {
                        cardData.Append(Encoding.ASCII.GetString(buffer, 0, count));
                    }
                    context.Post(_ => CardReceived?.Invoke(), null);
                }
            }
            catch (Exception) {
            }
        }
    }
}
