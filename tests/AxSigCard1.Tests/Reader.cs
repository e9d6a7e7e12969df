using System;
using System.Diagnostics;
using System.IO;
using System.Text;
using System.Threading;
using System.Windows.Forms;

namespace AxSigCard1.Tests {
    /// <summary>
    /// A card reader on COM port N: socat joins DIR/COMN, which the stand-in opens, to DIR/MSRN,
    /// where a swipe is written. SIGCARD_PORTS points the stand-in at DIR.
    /// </summary>
    public sealed class Reader : IDisposable {
        private readonly string folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());

        private readonly string swipePath;

        private readonly Process socat;

        public Reader(int port) {
            Directory.CreateDirectory(folder);
            Environment.SetEnvironmentVariable("SIGCARD_PORTS", folder);
            swipePath = Path.Combine(folder, "MSR" + port);
            socat = Process.Start("socat", $"pty,raw,echo=0,link={folder}/COM{port} pty,raw,echo=0,link={swipePath}");
            Until(() => File.Exists(swipePath) && File.Exists(Path.Combine(folder, "COM" + port)));
        }

        public void Swipe(string data) {
            using (var stream = new FileStream(swipePath, FileMode.Open, FileAccess.Write)) {
                byte[] bytes = Encoding.ASCII.GetBytes(data);
                stream.Write(bytes, 0, bytes.Length);
            }
        }

        /// <summary>Pumps the form's messages until the condition holds, for 10 seconds at most.</summary>
        public static void Until(Func<bool> condition) {
            for (int i = 0; i < 500 && !condition(); i++) {
                Application.DoEvents();
                Thread.Sleep(20);
            }
            Xunit.Assert.True(condition());
        }

        public void Dispose() {
            socat.Kill();
            socat.WaitForExit();
            Directory.Delete(folder, true);
        }
    }
}
