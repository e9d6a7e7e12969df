/*
 * Tests the AxSigCard wrapper. Before the control exists, every member throws an exception that
 * names it. Once the control is hosted, MSRType reads back what was set, and opening a port with
 * no device file answers 1 and leaves the card state at 0. A swipe written through a Reader
 * arrives as CardReceived with the wrapper as sender. Hosted shows the control on a form so the
 * control exists before its members are called.
 */
using System;
using System.IO;
using System.Windows.Forms;
using Xunit;

namespace AxSigCard1.Tests {
    public class AxSigCardTests {
        private static AxSigCard Hosted(Form form) {
            var control = new AxSigCard();
            form.Controls.Add(control);
            form.Show();
            return control;
        }

        [Fact]
        public void EachMemberThrowsNamingItBeforeTheControlExists() {
            var control = new AxSigCard();
            short value = 1;
            var calls = new (string, Action)[] {
                ("SetCardState", () => control.SetCardState(ref value)),
                ("GetCardState", () => control.GetCardState()),
                ("SetComPort", () => control.SetComPort(ref value)),
                ("GetComPort", () => control.GetComPort()),
                ("GetCardData", () => control.GetCardData()),
                ("MSRType", () => value = control.MSRType),
                ("MSRType", () => control.MSRType = value),
            };
            foreach (var (name, call) in calls) {
                // The exception text must contain the member's name, so each entry checks its own
                // member; MSRType is listed twice, once for its getter and once for its setter.
                var e = Assert.Throws<AxHost.InvalidActiveXStateException>(call);
                Assert.Contains(name, e.ToString());
            }
        }

        [Fact]
        public void MSRTypeReadsBackWhatWasSet() {
            using (var form = new Form()) {
                var control = Hosted(form);
                control.MSRType = 2;
                Assert.Equal(2, control.MSRType);
            }
        }

        [Fact]
        public void OpeningAPortWithNoReaderAnswersOne() {
            // The new random folder holds no COM devices, so opening the default port fails and
            // SetCardState answers 1.
            string empty = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());
            Directory.CreateDirectory(empty);
            Environment.SetEnvironmentVariable("SIGCARD_PORTS", empty);
            using (var form = new Form()) {
                var control = Hosted(form);
                short open = 1;
                Assert.Equal(1, control.SetCardState(ref open));
                Assert.Equal((short)0, control.GetCardState());
            }
            Directory.Delete(empty);
        }

        [Fact]
        public void CardReceivedComesFromTheAxSigCardWithTheSwipe() {
            using (var reader = new Reader(4))
            using (var form = new Form()) {
                var control = Hosted(form);
                object sender = null;
                string data = "";
                control.CardReceived += (s, e) => { sender = s; data += control.GetCardData(); };
                short port = 4, open = 1;
                control.SetComPort(ref port);
                Assert.Equal(0, control.SetCardState(ref open));
                Assert.Equal((short)1, control.GetCardState());
                reader.Swipe("%B4111111111111111^DOE/JOHN^2512?\r");
                // Until pumps messages, which lets the posted CardReceived run on this thread.
                Reader.Until(() => data == "%B4111111111111111^DOE/JOHN^2512?\r");
                Assert.Same(control, sender);
                short close = 0;
                control.SetCardState(ref close);
            }
        }
    }
}
