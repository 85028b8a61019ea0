/*
 * Helpers that the form and library tests share. WriteWav makes a silent WAV file in the temp
 * folder; the player reads its length from the header. Pump runs the Windows Forms message loop so
 * timers and control events fire, and it fails the test after 4 s. Slide moves a TrackBar the way
 * a user does. The assembly attribute makes the tests in this assembly run one after another, so
 * only one form or player is live at a time.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Player.Tests
{
    static class Audio
    {
        // A silent 8 kHz, 8-bit mono WAV file of the given length.
        public static string WriteWav(int seconds)
        {
            string path = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".wav");
            // The file has 8000 one-byte samples per second, so 3 s gives 24000 data bytes. The
            // player reads this as a length of 3000 ms.
            int bytes = 8000 * seconds;
            using (BinaryWriter w = new BinaryWriter(File.Create(path))) {
                w.Write(Encoding.ASCII.GetBytes("RIFF"));
                // The RIFF size counts every byte after this field: the 36 header bytes before the
                // data, plus the data.
                w.Write(36 + bytes);
                w.Write(Encoding.ASCII.GetBytes("WAVEfmt "));
                w.Write(16);
                w.Write((short)1);
                w.Write((short)1);
                // The sample rate and the byte rate are both 8000, because each sample is one byte
                // on one channel.
                w.Write(8000);
                w.Write(8000);
                w.Write((short)1);
                w.Write((short)8);
                w.Write(Encoding.ASCII.GetBytes("data"));
                w.Write(bytes);
                w.Write(new byte[bytes]);
            }
            return path;
        }

        // Runs the message loop, so timers tick, until the condition holds or 4 s pass.
        public static void Pump(Func<bool> done)
        {
            Stopwatch clock = Stopwatch.StartNew();
            while (!done()) {
                // The assert ends a wait that never finishes as a test failure instead of a hang.
                Assert.True(clock.ElapsedMilliseconds < 4000, "timed out");
                Application.DoEvents();
                Thread.Sleep(20);
            }
        }

        public static void Pump(int milliseconds)
        {
            Stopwatch clock = Stopwatch.StartNew();
            Pump(() => clock.ElapsedMilliseconds >= milliseconds);
        }

        // What a user's move of the slider does: a new value, then Scroll.
        public static void Slide(TrackBar slider, int value)
        {
            slider.Value = value;
            // Setting Value raises ValueChanged but not Scroll, and OnScroll is protected, so
            // reflection calls it to fire the form's Scroll handler.
            typeof(TrackBar).GetMethod("OnScroll", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(slider, new object[] { EventArgs.Empty });
        }
    }
}
