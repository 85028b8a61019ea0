/*
 * Exercises the AxcPlayer wrapper on its own, without a form. It covers calls made before the
 * control exists, calls that reach the control, events and their ref arguments, and the event
 * provider that advises one sink per handler. Each test builds a new AxcPlayer and a 3 s WAV file
 * and disposes both. The control exists only after CreateControl makes the handle: OnHandleCreated
 * then creates it and connects the sink.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using AxMP3_Player_ActiveX;
using MP3_Player_ActiveX;
using Xunit;

namespace Player.Tests
{
    public class LibraryTests : IDisposable
    {
        private readonly AxcPlayer player = new AxcPlayer();

        private readonly string wav = Audio.WriteWav(3);

        public void Dispose()
        {
            player.Dispose();
            File.Delete(wav);
        }

        [Fact]
        public void EveryCallThrowsBeforeTheControlExists()
        {
            // DeclaredOnly and the IsSpecialName filter keep AxcPlayer's own methods and drop
            // property accessors and event add and remove methods. Each string parameter gets "x"
            // and every other parameter gets 0.
            foreach (MethodInfo method in typeof(AxcPlayer).GetMethods(BindingFlags.Public | BindingFlags.Instance | BindingFlags.DeclaredOnly).Where(m => !m.IsSpecialName)) {
                object[] args = method.GetParameters().Select(p => p.ParameterType == typeof(string) ? "x" : (object)0).ToArray();
                // Invoke wraps the thrown exception, so the test checks the inner one.
                Exception e = Assert.Throws<TargetInvocationException>(() => method.Invoke(player, args));
                Assert.Equal("InvalidActiveXStateException", e.InnerException.GetType().Name);
            }
        }

        [Fact]
        public void CallsReachTheControlInitWithoutAKeyToo()
        {
            int errors = 0;
            player.Error += (s, e) => errors++;
            player.CreateControl();
            player.Init();
            Assert.True(player.OpenMedia(wav));
            player.MediaPlayRepeat();
            // MediaPlayRepeat starts playback. The seek sets the held position to 2000 and
            // restarts the clock, so the position reads 2000 plus elapsed time.
            player.MediaSeek(2000);
            Assert.InRange(player.MediaPosition(), 2000, 2500);
            player.MediaReset();
            Assert.InRange(player.MediaPosition(), 0, 500);
            // Neither the seek nor the reset changes the status, so it is still 2, playing.
            Assert.Equal(2, player.MediaStatus());
            player.EndPlay();
            // EndPlay closes the media, and a control with no media reports status 0.
            Assert.Equal(0, player.MediaStatus());
            Assert.Equal(0, errors);
            player.DeInit();
            player.MediaLength();
            // After DeInit, MediaLength fails its check with error 1. This is the only error in
            // the test.
            Assert.Equal(1, errors);
        }

        [Fact]
        public void EventsArriveWithTheControlAsSenderAndHandlerChangesGoBack()
        {
            player.CreateControl();
            player.Init("Trial Mode.");
            List<object> senders = new List<object>();
            player.OpenMediaEvent += (s, e) => { senders.Add(s); e.sMediaFile = wav; };
            player.Play += (s, e) => senders.Add(s);
            player.Pause += (s, e) => senders.Add(s);
            player.StopPlay += (s, e) => senders.Add(s);
            player.Error += (s, e) => { senders.Add(s); e.lErrNumber = 99; e.sErrMessage = "changed"; };
            // The provider's sink is advised after the host's, so it sees what the host's handler wrote.
            __cPlayer_EventProvider provider = new __cPlayer_EventProvider(player.GetOcx());
            string seen = null;
            provider.Error += (ref int lErrNumber, ref string sErrMessage) => seen = lErrNumber + " " + sErrMessage;

            Assert.True(player.OpenMedia("not there.wav"));
            Assert.Equal(3000, player.MediaLength());
            player.MediaPlay();
            player.MediaPause();
            player.MediaStop();
            // EndPlay closes the media, so this MediaPlay raises error 2. The host's handler
            // rewrites that error to 99 "changed" before the provider's sink sees it.
            player.EndPlay();
            player.MediaPlay();
            Assert.Equal("99 changed", seen);
            // There is one sender each for open, play, pause, stop and the error.
            Assert.Equal(5, senders.Count);
            Assert.All(senders, s => Assert.Same(player, s));
        }

        [Fact]
        public void ProviderAdvisesASinkPerHandlerAndRemovesOnlyTheFirstMatch()
        {
            player.CreateControl();
            player.Init("Trial Mode.");
            player.OpenMedia(wav);
            __cPlayer_EventProvider provider = new __cPlayer_EventProvider(player.GetOcx());
            int plays = 0, pauses = 0;
            __cPlayer_PlayEventHandler onPlay = () => plays++;
            provider.Play += onPlay;
            // Adding the same delegate twice advises two sinks, so one MediaPlay counts 2.
            provider.Play += onPlay;
            provider.Pause += () => pauses++;
            player.MediaPlay();
            Assert.Equal(2, plays);
            // Only one of the two sinks is removed, so the next play adds 1.
            provider.Play -= onPlay;
            player.MediaPlay();
            Assert.Equal(3, plays);
            // This lambda was never added, so it matches nothing and removes no sink.
            provider.Play -= () => plays += 100;
            player.MediaPlay();
            Assert.Equal(4, plays);
            // Dispose unadvises the remaining sinks, including Pause's, so the later pause counts
            // nothing.
            provider.Dispose();
            player.MediaPlay();
            player.MediaPause();
            Assert.Equal(4, plays);
            Assert.Equal(0, pauses);
        }
    }
}
