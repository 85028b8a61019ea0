/*
 * Hosts the COM MP3 player control on a Windows Forms form through AxHost, forwarding method calls
 * to it and turning its events into .NET events. AttachInterfaces stores the control's interface
 * in ocx. Each wrapper method checks ocx first and throws InvalidActiveXStateException while it is
 * still null. CreateSink registers an AxcPlayerEventMulticaster with the control's connection
 * point, and DetachSink disconnects it through the saved cookie. Each sink callback builds an
 * argument object and raises the matching AxcPlayer event; for by-reference arguments it then
 * copies the handler's edits back to the control.
 */
using System;
using System.Runtime.CompilerServices;
using System.Reflection;
using System.ComponentModel;
using System.Windows.Forms;
using System.Security;
using System.Security.Permissions;

namespace AxMP3_Player_ActiveX 
{
    /// <summary>
    /// DefaultEvent names the event the designer picks by default. The ClsidAttribute value matches
    /// the string passed to the base constructor, so both identify the same COM class.
    /// </summary>
    [ DesignTimeVisible(true) ]
    [ DefaultEventAttribute("Error") ]
    [ AxHost.ClsidAttribute("{17796452-9f5b-4491-9acc-0d969f63f228}") ]
    public class AxcPlayer : AxHost
    {
        /// <summary>
        /// Stays null until AttachInterfaces succeeds, and every wrapper method guards on it.
        /// </summary>
        MP3_Player_ActiveX._cPlayer ocx = null;
        
        /// <summary>
        /// Kept in a field so the sink stays referenced for as long as the connection point holds
        /// it.
        /// </summary>
        private AxcPlayerEventMulticaster eventMulticaster = null;
        
        /// <summary>
        /// Set only when CreateSink succeeds; DetachSink needs it to unregister the sink.
        /// </summary>
        private AxHost.ConnectionPointCookie cookie;
        
        /// <summary>
        /// AxHost uses this class id string to create the underlying control.
        /// </summary>
        public AxcPlayer() : base("17796452-9f5b-4491-9acc-0d969f63f228")
        {
        }
        
        #region EventHandlers

        public event EventHandler Pause;
        
        public event EventHandler StopPlay;
        
        public event EventHandler Play;
        
        public event __cPlayer_OpenMediaEventHandler OpenMediaEvent;
        
        public event __cPlayer_ErrorEventHandler Error;
        #endregion
        #region ActiveX Interface Methods
        public virtual string SecondsAsTimeString(System.Int32 seconds)
        {
            // Throwing here gives the caller an AxHost error naming the method, rather than a
            // NullReferenceException, when the control is not attached yet.
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("SecondsAsTimeString", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.SecondsAsTimeString(seconds);
        }
        
        public virtual void EndPlay()
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("EndPlay", AxHost.ActiveXInvokeKind.MethodInvoke);
            this.ocx.EndPlay();
        }
        
        public virtual int MediaPosition()
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("MediaPosition", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.MediaPosition();
        }
        
        public virtual object MediaSeek(System.Int32 lPos)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("MediaSeek", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.MediaSeek(lPos);
        }
        
        public virtual int MediaLength()
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("MediaLength", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.MediaLength();
        }
        
        public virtual int MediaStatus()
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("MediaStatus", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.MediaStatus();
        }
        
        public virtual object MediaPlayRepeat()
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("MediaPlayRepeat", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.MediaPlayRepeat();
        }
        
        public virtual object MediaPause()
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("MediaPause", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.MediaPause();
        }
        
        public virtual object MediaStop()
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("MediaStop", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.MediaStop();
        }
        
        public virtual object MediaPlay()
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("MediaPlay", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.MediaPlay();
        }
        
        public virtual object MediaReset()
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("MediaReset", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.MediaReset();
        }
        
        public virtual bool OpenMedia(string fName)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("OpenMedia", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.OpenMedia(fName);
        }
        
        public virtual int DeInit()
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("DeInit", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.DeInit();
        }
        
        public virtual int Init()
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("Init", AxHost.ActiveXInvokeKind.MethodInvoke);
            // Passing Missing.Value in the single slot makes COM interop leave the optional
            // parameter out, so the control applies its own default instead of receiving a null or
            // empty key.
            object[] _p = new Object[1];
            _p[0] = System.Reflection.Missing.Value;
            // Reflection is used because the interface method has one parameter, and a plain C#
            // call with no arguments would not compile against it.
            MethodInfo _method = typeof(MP3_Player_ActiveX._cPlayer).GetMethod("Init");
            object _ret = _method.Invoke(this.ocx, _p);
            return ((System.Int32)_ret);
        }
        
        /// <summary>
        /// Explicit-key overload that calls the interface directly, with no reflection.
        /// </summary>
        public virtual int Init(string sKey)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("Init", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.Init(sKey);
        }
        
        #endregion
        protected override void CreateSink()
        {
            // If building the sink or connecting it throws, the exception is swallowed, cookie
            // stays null, and the control's events never reach the .NET events.
            try {
                // Create an instance of our event multicaster. We will register this with CP.
                this.eventMulticaster = new AxcPlayerEventMulticaster(this);
                this.cookie = new AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(MP3_Player_ActiveX.__cPlayer));
            }
            catch (System.Exception) {
            }
        }
        
        protected override void DetachSink()
        {
            try {
                // Any failure here, including a null cookie when CreateSink did not connect, is
                // caught and ignored.
                this.cookie.Disconnect();
            }
            catch (System.Exception) {
            }
        }
        
        protected override void AttachInterfaces()
        {
            try {
                // The cast to the player interface is swallowed on failure, which leaves ocx null
                // so later method calls throw InvalidActiveXStateException.
                this.ocx = (MP3_Player_ActiveX._cPlayer)(this.GetOcx());
            }
            catch (System.Exception) {
            }
        }

        internal void RaiseOnPause(object sender, EventArgs e)
        {
            // With no subscribers the delegate is null and the callback is simply dropped.
            if (Pause  != null) 
                Pause (sender, e);
        }
        internal void RaiseOnStopPlay(object sender, EventArgs e)
        {
            if (StopPlay  != null) 
                StopPlay (sender, e);
        }
        internal void RaiseOnPlay(object sender, EventArgs e)
        {
            if (Play  != null) 
                Play (sender, e);
        }
        internal void RaiseOnOpenMediaEvent(object sender, __cPlayer_OpenMediaEvent e)
        {
            if (OpenMediaEvent  != null) 
                OpenMediaEvent (sender, e);
        }
        internal void RaiseOnError(object sender, __cPlayer_ErrorEvent e)
        {
            if (Error  != null) 
                Error (sender, e);
        }
    }
    /// <summary>
    /// The field is public and writable, so an OpenMediaEvent handler can replace the file name
    /// before it is passed back to the control.
    /// </summary>
    public class __cPlayer_OpenMediaEvent
    {
        public string sMediaFile;
        
        public __cPlayer_OpenMediaEvent(string sMediaFile)
        {
            this.sMediaFile = sMediaFile;
        }
    }
    
    /// <summary>
    /// Both fields are writable so an Error handler can alter the code or message returned to the
    /// control.
    /// </summary>
    public class __cPlayer_ErrorEvent
    {
        public int lErrNumber;
        
        public string sErrMessage;
        
        public __cPlayer_ErrorEvent(int lErrNumber, string sErrMessage)
        {
            this.lErrNumber = lErrNumber;
            this.sErrMessage = sErrMessage;
        }
    }
    
    /// <summary>
    /// Implements the control's event interface; the control calls these methods through the
    /// connection point, and each one forwards to the owning AxcPlayer.
    /// </summary>
    public class AxcPlayerEventMulticaster : MP3_Player_ActiveX.__cPlayer
    {
        
        private AxcPlayer parent;
        
        /// <summary>
        /// parent is both the target of the Raise calls and the sender that subscribers see.
        /// </summary>
        public AxcPlayerEventMulticaster(AxcPlayer parent)
        {
            this.parent = parent;
        }
        
        public virtual void Pause()
        {
            // Events with no data get a fresh EventArgs each time.
            EventArgs e = new EventArgs();
            this.parent.RaiseOnPause(parent, e);
        }
        
        public virtual void StopPlay()
        {
            EventArgs e = new EventArgs();
            this.parent.RaiseOnStopPlay(parent, e);
        }
        
        public virtual void Play()
        {
            EventArgs e = new EventArgs();
            this.parent.RaiseOnPlay(parent, e);
        }
        
        public virtual void OpenMedia(ref string sMediaFile)
        {
            // The ref value is wrapped so handlers can edit it. For example, a handler that sets
            // e.sMediaFile to another path sends that path back to the control.
            __cPlayer_OpenMediaEvent e = new __cPlayer_OpenMediaEvent(sMediaFile);
            this.parent.RaiseOnOpenMediaEvent(parent, e);
            // Runs after all handlers, so the last assignment made by any handler wins.
            sMediaFile = e.sMediaFile;
        }
        
        public virtual void Error(ref int lErrNumber, ref string sErrMessage)
        {
            // Both ref values travel through the same args object, so handlers see the control's
            // code and message together.
            __cPlayer_ErrorEvent e = new __cPlayer_ErrorEvent(lErrNumber, sErrMessage);
            this.parent.RaiseOnError(parent, e);
            // Copies back in order so both by-reference arguments reflect handler changes when
            // control returns to the COM caller.
            lErrNumber = e.lErrNumber;
            sErrMessage = e.sErrMessage;
        }
    }
    
    // Wrapper delegate declarations
    public delegate void __cPlayer_ErrorEventHandler(object sender, __cPlayer_ErrorEvent e);
    /// <summary>
    /// Signature used by the OpenMediaEvent event; its argument carries the editable file name.
    /// </summary>
    public delegate void __cPlayer_OpenMediaEventHandler(object sender, __cPlayer_OpenMediaEvent e);
    
}
