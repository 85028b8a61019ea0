/*
 * Drives the sample's main form through its buttons, file text box and slider, then checks the
 * status log, the labels and the slider against the player control it hosts. Each test gets a new
 * form, shown at once so its control handles exist, and its own 3 s WAV file. Dispose closes the
 * form and deletes the file. Checks that depend on the form's timer wait with Audio.Pump.
 */
using System;
using System.IO;
using System.Text.RegularExpressions;
using AxMP3_Player_ActiveX;
using MP3_Player_ActiveX_Sample;
using Xunit;

namespace Player.Tests
{
    public class FrmMainTests : IDisposable
    {
        private readonly frmMain form = new frmMain();

        private readonly string wav = Audio.WriteWav(3);

        public FrmMainTests()
        {
            form.Show();
        }

        public void Dispose()
        {
            form.Close();
            File.Delete(wav);
        }

        private AxcPlayer Player => (AxcPlayer)form.Controls["axcPlayer1"];

        private void Play(string path)
        {
            form.txtAudioFile.Text = path;
            form.cmdPlay.PerformClick();
        }

        [Fact]
        public void StartInitialisesThePlayer()
        {
            int errors = 0;
            Player.Error += (s, e) => errors++;
            Player.MediaPosition();
            Assert.Equal(0, errors);
        }

        [Fact]
        public void PlayOpensTheFileSetsTheSliderAndTotal()
        {
            Play(wav);
            // The pattern is anchored at both ends, so the log must hold exactly these two
            // timestamped lines: the open event with the path, then play.
            Assert.Matches("^\\d\\d:\\d\\d:\\d\\d:Open Media:" + Regex.Escape(wav) + "\r\n\\d\\d:\\d\\d:\\d\\d:Play\r\n$", form.txtStatus.Text);
            // The slider works in milliseconds, so the 3 s file gives a maximum of 3000.
            Assert.Equal(3000, form.sld.Maximum);
            Assert.Equal("00:00:03", form.lblTotal.Text);
        }

        [Fact]
        public void TimerFollowsThePosition()
        {
            Play(wav);
            // The label shows whole seconds, so 00:00:01 means at least 1000 ms have played. The
            // upper bound of 2000 leaves room for timer lag.
            Audio.Pump(() => form.lblPos.Text == "00:00:01");
            Assert.InRange(form.sld.Value, 1000, 2000);
        }

        [Fact]
        public void PauseHoldsThePositionAndUnPauseMovesOnFromIt()
        {
            Play(wav);
            Audio.Pump(() => form.sld.Value >= 1000);
            form.cmdPause.PerformClick();
            Assert.EndsWith(":Pause\r\n", form.txtStatus.Text);
            // The short wait lets a pending timer tick land first. After it, the slider must not
            // move for 400 ms while paused.
            Audio.Pump(200);
            int held = form.sld.Value;
            Audio.Pump(400);
            Assert.Equal(held, form.sld.Value);
            form.cmdUnPause.PerformClick();
            Assert.EndsWith(":Play\r\n", form.txtStatus.Text);
            Audio.Pump(300);
            // After 300 ms the slider must have moved on from the held value and not restarted at
            // 0. The 800 ms bound allows for timer lag.
            Assert.InRange(form.sld.Value, held + 1, held + 800);
        }

        [Fact]
        public void StopStopsTheTimerAndResetsTheSlider()
        {
            Play(wav);
            Audio.Pump(() => form.sld.Value > 0);
            form.cmdStop.PerformClick();
            Assert.EndsWith(":Stop Play\r\n", form.txtStatus.Text);
            Assert.Equal(0, Player.MediaPosition());
            // Calling the control directly bypasses the form. The slider staying at 0 shows that
            // Stop stopped the form's timer.
            Player.MediaPlay();
            Audio.Pump(400);
            Assert.Equal(0, form.sld.Value);
        }

        [Fact]
        public void MovingTheSliderSeeksThePlayer()
        {
            Play(wav);
            Audio.Slide(form.sld, 2000);
            // The position is 2000 plus the play time since the seek, so a small margin is
            // allowed.
            Assert.InRange(Player.MediaPosition(), 2000, 2500);
        }

        [Fact]
        public void AFileThatCannotBeOpenedReportsErrorAndTheWindowStaysUsable()
        {
            string message = null;
            // Only the first message is kept, so a later error cannot overwrite the one under
            // test.
            Player.Error += (s, e) => message = message ?? e.sErrMessage;
            Play(wav + ".missing");
            Assert.Contains(wav + ".missing", message);
            Audio.Pump(300);
            Play(wav);
            Assert.Equal("00:00:03", form.lblTotal.Text);
            Assert.EndsWith(":Play\r\n", form.txtStatus.Text);
        }
    }
}
