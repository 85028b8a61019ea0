// Stand-in for the player control, the COM class 17796452-9F5B-4491-9ACC-0D969F63F228, for
// machines without COM. It opens media, reads its length with TagLibSharp and keeps a position
// that moves with the clock while playing; no sound comes out, the audio device is not rebuilt.
// It has no licensed mode: Init checks and makes no key, and every key runs it as the trial.
// Events go to every sink advised on its one connection point, __cPlayer, on the caller's thread.
//
// MediaStatus: 0 no media open, 1 stopped, 2 playing, 3 paused.
// Error numbers: 1 Init has not run, 2 no media is open, 3 the media could not be opened.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Runtime.InteropServices;

namespace MP3_Player_ActiveX
{
    [Guid("17796452-9F5B-4491-9ACC-0D969F63F228")]
    public class cPlayerControl : _cPlayer, UCOMIConnectionPointContainer, UCOMIConnectionPoint
    {
        private const int StatusClosed = 0, StatusStopped = 1, StatusPlaying = 2, StatusPaused = 3;

        private readonly SortedDictionary<int, __cPlayer> sinks = new SortedDictionary<int, __cPlayer>();

        private readonly Stopwatch clock = new Stopwatch();

        private int lastCookie;

        private bool initialized;

        private string media;

        private int length;

        private int held;

        private int status = StatusStopped;

        private bool repeat;

        // Mono loads a class that implements _cPlayer only with this slot written out.
        public virtual void _VtblGap7_482()
        {
        }

        public int Init(string sKey)
        {
            initialized = true;
            return 0;
        }

        public int DeInit()
        {
            Close();
            initialized = false;
            return 0;
        }

        public bool OpenMedia(string fName)
        {
            if (!Ready(false)) return false;
            Close();
            foreach (__cPlayer sink in Sinks()) sink.OpenMedia(ref fName);
            try {
                using (TagLib.File file = TagLib.File.Create(fName))
                    length = (int)file.Properties.Duration.TotalMilliseconds;
            }
            catch (Exception e) {
                return Fail(3, fName + ": " + e.Message);
            }
            media = fName;
            return true;
        }

        public object MediaReset()
        {
            return MediaSeek(0);
        }

        public object MediaPlay()
        {
            if (!Ready(true)) return null;
            if (status != StatusPlaying) {
                clock.Restart();
                status = StatusPlaying;
            }
            foreach (__cPlayer sink in Sinks()) sink.Play();
            return null;
        }

        public object MediaStop()
        {
            if (!Ready(true)) return null;
            held = 0;
            status = StatusStopped;
            repeat = false;
            foreach (__cPlayer sink in Sinks()) sink.StopPlay();
            return null;
        }

        public object MediaPause()
        {
            if (!Ready(true)) return null;
            held = Position();
            status = StatusPaused;
            foreach (__cPlayer sink in Sinks()) sink.Pause();
            return null;
        }

        public object MediaPlayRepeat()
        {
            if (!Ready(true)) return null;
            repeat = true;
            return MediaPlay();
        }

        public int MediaStatus()
        {
            if (!Ready(false)) return StatusClosed;
            Position();
            return media == null ? StatusClosed : status;
        }

        public int MediaLength()
        {
            return Ready(false) ? length : 0;
        }

        public object MediaSeek(int lPos)
        {
            if (!Ready(true)) return null;
            held = Math.Max(0, Math.Min(lPos, length));
            clock.Restart();
            return null;
        }

        public int MediaPosition()
        {
            return Ready(false) ? Position() : 0;
        }

        public void EndPlay()
        {
            if (Ready(false)) Close();
        }

        public string SecondsAsTimeString(int Seconds)
        {
            return string.Format("{0:00}:{1:00}:{2:00}", Seconds / 3600, Seconds / 60 % 60, Seconds % 60);
        }

        // The position in milliseconds; reaching the end stops playback, or starts again from 0
        // after MediaPlayRepeat.
        private int Position()
        {
            if (status != StatusPlaying) return held;
            long position = held + clock.ElapsedMilliseconds;
            if (position < length) return (int)position;
            if (repeat && length > 0) {
                held = (int)(position % length);
                clock.Restart();
                return held;
            }
            MediaStop();
            return 0;
        }

        private void Close()
        {
            media = null;
            length = 0;
            held = 0;
            status = StatusStopped;
            repeat = false;
        }

        private bool Ready(bool needsMedia)
        {
            if (!initialized) return Fail(1, "Init has not run.");
            if (needsMedia && media == null) return Fail(2, "No media is open.");
            return true;
        }

        private bool Fail(int number, string message)
        {
            foreach (__cPlayer sink in Sinks()) sink.Error(ref number, ref message);
            return false;
        }

        private __cPlayer[] Sinks()
        {
            return sinks.Values.ToArray();
        }

        public void FindConnectionPoint(ref Guid riid, out UCOMIConnectionPoint ppCP)
        {
            // CONNECT_E_NOCONNECTION: the control has no other source interface.
            if (riid != typeof(__cPlayer).GUID) throw new COMException("No connection point for " + riid, unchecked((int)0x80040200));
            ppCP = this;
        }

        public void Advise(object pUnkSink, out int pdwCookie)
        {
            pdwCookie = ++lastCookie;
            sinks.Add(pdwCookie, (__cPlayer)pUnkSink);
        }

        public void Unadvise(int dwCookie)
        {
            sinks.Remove(dwCookie);
        }

        public void EnumConnectionPoints(out UCOMIEnumConnectionPoints ppEnum)
        {
            throw new NotImplementedException();
        }

        public void GetConnectionInterface(out Guid pIID)
        {
            throw new NotImplementedException();
        }

        public void GetConnectionPointContainer(out UCOMIConnectionPointContainer ppCPC)
        {
            throw new NotImplementedException();
        }

        public void EnumConnections(out UCOMIEnumConnections ppEnum)
        {
            throw new NotImplementedException();
        }
    }
}
