/*
 * Wraps a COM media player control for .NET: _cPlayer and cPlayerClass call the control's methods,
 * and __cPlayer is the outgoing dispatch interface the control calls back on. A handler added to
 * an event of __cPlayer_Event goes to __cPlayer_EventProvider. On the first add, the provider
 * looks up the control's connection point. It then advises one new __cPlayer_SinkHelper per
 * handler and keeps each sink, with its cookie, in a list. When the control fires an event, every
 * advised sink receives it but forwards it only if it holds a delegate of that kind; removing the
 * last handler releases the connection point, and Dispose unadvises whatever sinks remain.
 */
using System;
using System.Collections;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Threading;

#pragma warning disable 1591
namespace MP3_Player_ActiveX {
    /// <summary>
    /// COM reaches these sinks only through __cPlayer, since ClassInterfaceType.None gives the
    /// class no interface of its own for COM to call.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class __cPlayer_SinkHelper : __cPlayer {
        /// <summary>
        /// Each sink gets exactly one non-null delegate, set by the provider right after Advise.
        /// The other four stay null, so this sink ignores those four events even though the control
        /// sends them to it.
        /// </summary>
        public __cPlayer_PauseEventHandler m_PauseDelegate;

        public __cPlayer_StopPlayEventHandler m_StopPlayDelegate;

        public __cPlayer_PlayEventHandler m_PlayDelegate;

        public __cPlayer_OpenMediaEventHandler m_OpenMediaDelegate;

        public __cPlayer_ErrorEventHandler m_ErrorDelegate;

        /// <summary>
        /// Cookie returned by Advise for this sink. The provider passes it back to Unadvise on
        /// remove and in Finalize, so it must keep the value Advise gave.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Called by the control through DispId 5 of __cPlayer. If this sink holds no Pause
        /// handler, the call does nothing. Play, StopPlay, OpenMedia and Error below follow the
        /// same null test.
        /// </summary>
        public void Pause() {
            if (m_PauseDelegate != null) {
                m_PauseDelegate();
            }
        }

        public void StopPlay() {
            if (m_StopPlayDelegate != null) {
                m_StopPlayDelegate();
            }
        }

        public void Play() {
            if (m_PlayDelegate != null) {
                m_PlayDelegate();
            }
        }

        /// <summary>
        /// The file name arrives by reference, so a handler that assigns sMediaFile changes the
        /// string marshaled back to the control as an in/out BStr.
        /// </summary>
        public void OpenMedia(ref string sMediaFile) {
            if (m_OpenMediaDelegate != null) {
                m_OpenMediaDelegate(ref sMediaFile);
            }
        }

        /// <summary>
        /// Both values come in by reference, and whatever the handler leaves in them is what goes
        /// back to the control when the call returns.
        /// </summary>
        public void Error(ref int lErrNumber, ref string sErrMessage) {
            if (m_ErrorDelegate != null) {
                m_ErrorDelegate(ref lErrNumber, ref sErrMessage);
            }
        }

        /// <summary>
        /// Internal, so sinks are created only inside this assembly, as the provider does. A fresh
        /// sink forwards nothing until one delegate is assigned.
        /// </summary>
        internal __cPlayer_SinkHelper() {
            m_dwCookie = 0;
            m_PauseDelegate = null;
            m_StopPlayDelegate = null;
            m_PlayDelegate = null;
            m_OpenMediaDelegate = null;
            m_ErrorDelegate = null;
        }
    }
    internal sealed partial class __cPlayer_EventProvider :
        __cPlayer_Event, IDisposable {
        /// <summary>
        /// Set once by the constructor from the control object. Init asks it for the connection
        /// point each time the connection is set up again after being torn down.
        /// </summary>
        private UCOMIConnectionPointContainer m_ConnectionPointContainer;

        /// <summary>
        /// Holds one entry per added handler, in add order, across all five events. It is null
        /// before the first add, and again after the last remove or after Finalize.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;

        /// <summary>
        /// Null whenever no connection is set up. Add tests it to decide whether to call Init, and
        /// remove and Finalize release it and set it back to null.
        /// </summary>
        private UCOMIConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Runs under the lock, on the first add and again on the first add after a teardown. If
        /// FindConnectionPoint throws, neither field is assigned, and the add fails with that
        /// exception.
        /// </summary>
        private void Init() {
            UCOMIConnectionPoint oConnectionPoint = default;
            // The IID passed to FindConnectionPoint must name the control's source interface,
            // __cPlayer, or the lookup fails.
            Guid iid = typeof(__cPlayer).GUID;
            m_ConnectionPointContainer.FindConnectionPoint(ref iid, out oConnectionPoint);
            m_ConnectionPoint = oConnectionPoint;
            m_aEventSinkHelpers = new ArrayList();
        }

        public event __cPlayer_PauseEventHandler Pause {
            add {
                // Locks on the provider itself, so adds, removes and Finalize never interleave on
                // the list or the connection point.
                Monitor.Enter(this);
                try {
                    if (m_ConnectionPoint == null) {
                        Init();
                    }
                    // A new sink is made for every add, even when the same delegate is added
                    // twice. Each add therefore gets its own cookie, and each remove undoes
                    // exactly one add.
                    __cPlayer_SinkHelper oSink = new __cPlayer_SinkHelper();
                    int pdwCookie = 0;
                    // Advise comes before the delegate is stored and the sink is listed. If Advise
                    // throws, nothing is listed and the finally still releases the lock. A sink
                    // advised but not yet given its delegate forwards nothing, because all its
                    // delegates are still null.
                    m_ConnectionPoint.Advise(oSink, out pdwCookie);
                    oSink.m_dwCookie = pdwCookie;
                    oSink.m_PauseDelegate = value;
                    m_aEventSinkHelpers.Add(oSink);
                } finally {
                    Monitor.Exit(this);
                }
            }
            remove {
                __cPlayer_PauseEventHandler multicastDelegate = default;
                int index = 0;
                Monitor.Enter(this);
                try {
                    // The count is read once, before the loop. After a match the loop breaks at
                    // once, so RemoveAt never leaves index walking past the shortened list.
                    int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                    // Only the first sink whose delegate equals value is unadvised, so a handler
                    // added twice needs two removes. If nothing matches, or there is no list (no
                    // handler added yet), the loop returns and leaves things as they were.
                    do {
                        if (index >= count) {
                            return;
                        }
                        __cPlayer_SinkHelper oSink = (__cPlayer_SinkHelper)m_aEventSinkHelpers[index];
                        multicastDelegate = oSink.m_PauseDelegate;
                        if (multicastDelegate != null &&
                            multicastDelegate.Equals(value)) {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(oSink.m_dwCookie);
                            // count is the size before RemoveAt, so a count of 1 means the list is
                            // now empty. For example, with two Pause sinks, removing one leaves
                            // one sink and keeps the connection open. Removing the second releases
                            // the connection point and drops the list, so the next add calls Init
                            // again.
                            if (count <= 1) {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index = index + 1;
                    } while (true);
                } finally {
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// StopPlay goes through the same add and remove steps as Pause, but reads and writes only
        /// m_StopPlayDelegate.
        /// </summary>
        public event __cPlayer_StopPlayEventHandler StopPlay {
            add {
                Monitor.Enter(this);
                try {
                    if (m_ConnectionPoint == null) {
                        Init();
                    }
                    __cPlayer_SinkHelper oSink = new __cPlayer_SinkHelper();
                    int pdwCookie = 0;
                    m_ConnectionPoint.Advise(oSink, out pdwCookie);
                    oSink.m_dwCookie = pdwCookie;
                    // This stored delegate is what remove later compares with Equals, so removing
                    // a handler means passing a delegate equal to the one added.
                    oSink.m_StopPlayDelegate = value;
                    m_aEventSinkHelpers.Add(oSink);
                } finally {
                    Monitor.Exit(this);
                }
            }
            remove {
                __cPlayer_StopPlayEventHandler multicastDelegate = default;
                int index = 0;
                Monitor.Enter(this);
                try {
                    int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                    do {
                        if (index >= count) {
                            return;
                        }
                        __cPlayer_SinkHelper oSink = (__cPlayer_SinkHelper)m_aEventSinkHelpers[index];
                        multicastDelegate = oSink.m_StopPlayDelegate;
                        if (multicastDelegate != null &&
                            multicastDelegate.Equals(value)) {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(oSink.m_dwCookie);
                            if (count <= 1) {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index = index + 1;
                    } while (true);
                } finally {
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// Play repeats the pattern with m_PlayDelegate.
        /// </summary>
        public event __cPlayer_PlayEventHandler Play {
            add {
                Monitor.Enter(this);
                try {
                    if (m_ConnectionPoint == null) {
                        Init();
                    }
                    __cPlayer_SinkHelper oSink = new __cPlayer_SinkHelper();
                    int pdwCookie = 0;
                    m_ConnectionPoint.Advise(oSink, out pdwCookie);
                    oSink.m_dwCookie = pdwCookie;
                    oSink.m_PlayDelegate = value;
                    m_aEventSinkHelpers.Add(oSink);
                } finally {
                    Monitor.Exit(this);
                }
            }
            remove {
                __cPlayer_PlayEventHandler multicastDelegate = default;
                int index = 0;
                Monitor.Enter(this);
                try {
                    int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                    do {
                        if (index >= count) {
                            return;
                        }
                        __cPlayer_SinkHelper oSink = (__cPlayer_SinkHelper)m_aEventSinkHelpers[index];
                        multicastDelegate = oSink.m_PlayDelegate;
                        // A sink added for another event has m_PlayDelegate null, so the null test
                        // skips it without calling Equals.
                        if (multicastDelegate != null &&
                            multicastDelegate.Equals(value)) {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(oSink.m_dwCookie);
                            if (count <= 1) {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index = index + 1;
                    } while (true);
                } finally {
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// OpenMedia repeats the pattern with m_OpenMediaDelegate. Its handlers receive the file
        /// name by reference through the sink.
        /// </summary>
        public event __cPlayer_OpenMediaEventHandler OpenMedia {
            add {
                Monitor.Enter(this);
                try {
                    if (m_ConnectionPoint == null) {
                        Init();
                    }
                    __cPlayer_SinkHelper oSink = new __cPlayer_SinkHelper();
                    int pdwCookie = 0;
                    m_ConnectionPoint.Advise(oSink, out pdwCookie);
                    oSink.m_dwCookie = pdwCookie;
                    oSink.m_OpenMediaDelegate = value;
                    m_aEventSinkHelpers.Add(oSink);
                } finally {
                    Monitor.Exit(this);
                }
            }
            remove {
                __cPlayer_OpenMediaEventHandler multicastDelegate = default;
                int index = 0;
                Monitor.Enter(this);
                try {
                    int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                    do {
                        if (index >= count) {
                            return;
                        }
                        __cPlayer_SinkHelper oSink = (__cPlayer_SinkHelper)m_aEventSinkHelpers[index];
                        multicastDelegate = oSink.m_OpenMediaDelegate;
                        if (multicastDelegate != null &&
                            multicastDelegate.Equals(value)) {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(oSink.m_dwCookie);
                            if (count <= 1) {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index = index + 1;
                    } while (true);
                } finally {
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// Error repeats the pattern with m_ErrorDelegate.
        /// </summary>
        public event __cPlayer_ErrorEventHandler Error {
            add {
                Monitor.Enter(this);
                try {
                    if (m_ConnectionPoint == null) {
                        Init();
                    }
                    __cPlayer_SinkHelper oSink = new __cPlayer_SinkHelper();
                    int pdwCookie = 0;
                    m_ConnectionPoint.Advise(oSink, out pdwCookie);
                    oSink.m_dwCookie = pdwCookie;
                    oSink.m_ErrorDelegate = value;
                    m_aEventSinkHelpers.Add(oSink);
                } finally {
                    Monitor.Exit(this);
                }
            }
            remove {
                __cPlayer_ErrorEventHandler multicastDelegate = default;
                int index = 0;
                Monitor.Enter(this);
                try {
                    int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                    do {
                        if (index >= count) {
                            return;
                        }
                        // For example, take the list [Pause sink P, Error sink A, Error sink A]
                        // and remove A from Error. Index 0 has m_ErrorDelegate null and is
                        // skipped, and index 1 matches and is removed, leaving [P, A]. The count
                        // was 3, so the connection stays open.
                        __cPlayer_SinkHelper oSink = (__cPlayer_SinkHelper)m_aEventSinkHelpers[index];
                        multicastDelegate = oSink.m_ErrorDelegate;
                        if (multicastDelegate != null &&
                            multicastDelegate.Equals(value)) {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(oSink.m_dwCookie);
                            if (count <= 1) {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index = index + 1;
                    } while (true);
                } finally {
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// The cast queries the control object for the container interface and throws
        /// InvalidCastException if the object lacks it. No connection point is looked up here, only
        /// on the first add.
        /// </summary>
        public __cPlayer_EventProvider(object aContainer) {
            m_ConnectionPointContainer = (UCOMIConnectionPointContainer)aContainer;
        }

        /// <summary>
        /// Finalize does the unadvising and the release. GC.SuppressFinalize then tells the
        /// collector not to finalize this object as well.
        /// </summary>
        public void Dispose() {
            Finalize();
            GC.SuppressFinalize(this);
        }
    }
    /// <summary>
    /// The control calls each advised sink through this dispatch interface by DispId. The DispId
    /// values, not the order of the members, decide which sink method each event reaches.
    /// </summary>
    [ComImport]
    [Guid("850780DE-745E-4031-A254-1452B24099F0")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FHidden)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface __cPlayer {
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [DispId(1)]
        void Error([In, Out] ref int lErrNumber, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string sErrMessage);

        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [DispId(2)]
        void OpenMedia([In, Out, MarshalAs(UnmanagedType.BStr)] ref string sMediaFile);

        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [DispId(3)]
        void Play();

        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [DispId(4)]
        void StopPlay();

        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [DispId(5)]
        void Pause();
    }
    /// <summary>
    /// The delegates have the same in/out parameters as the matching __cPlayer methods, so a sink
    /// passes its arguments straight through. ComVisible(false) keeps them out of what COM sees.
    /// </summary>
    [ComVisible(false)]
    public delegate void __cPlayer_ErrorEventHandler([In, Out] ref int lErrNumber, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string sErrMessage);
    [ComVisible(false)]
    public delegate void __cPlayer_OpenMediaEventHandler([In, Out, MarshalAs(UnmanagedType.BStr)] ref string sMediaFile);
    [ComVisible(false)]
    public delegate void __cPlayer_PauseEventHandler();
    [ComVisible(false)]
    public delegate void __cPlayer_PlayEventHandler();
    [ComVisible(false)]
    public delegate void __cPlayer_StopPlayEventHandler();
    /// <summary>
    /// This is a vtable interface, so calls reach the control by slot position. Moving, adding or
    /// removing a member here changes which method every later call lands on.
    /// </summary>
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FHidden)]
    [Guid("074551D1-773F-4F68-AAFF-D131EB40ED56")]
    public interface _cPlayer {
        [SpecialName]
        void _VtblGap7_482();

        /// <summary>
        /// sKey is marked optional and goes to the control as a BStr. The int result comes back
        /// from the control unchanged.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        int Init([Optional, In, MarshalAs(UnmanagedType.BStr)] string sKey);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        int DeInit();

        /// <summary>
        /// Only OpenMedia returns bool, while the playback commands below return object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        bool OpenMedia([In, MarshalAs(UnmanagedType.BStr)] string fName);

        /// <summary>
        /// UnmanagedType.Struct on an object return marks a VARIANT result. The marshaler turns it
        /// into the matching .NET value, or into null for an empty VARIANT.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809382)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object MediaReset();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object MediaPlay();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809384)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object MediaStop();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809385)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object MediaPause();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809387)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object MediaPlayRepeat();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809388)]
        int MediaStatus();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809389)]
        int MediaLength();

        /// <summary>
        /// lPos goes in as a plain int, and the result is a VARIANT like the other playback
        /// commands.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809390)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object MediaSeek([In] int lPos);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809391)]
        int MediaPosition();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809392)]
        void EndPlay();

        /// <summary>
        /// Takes a count of seconds and returns the control's text for it, marshaled from a BStr.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809393)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string SecondsAsTimeString([In] int Seconds);
    }
    /// <summary>
    /// Creatable class for the control. ComSourceInterfaces names __cPlayer as its event source in
    /// the double-null-terminated list form, and the events at the end are routed through
    /// __cPlayer_Event.
    /// </summary>
    [ComImport]
    [ComSourceInterfaces("MP3_Player_ActiveX.__cPlayer\0\0")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FControl)]
    [Guid("17796452-9F5B-4491-9ACC-0D969F63F228")]
    public class cPlayerClass : _cPlayer, cPlayer, __cPlayer_Event {
        [MethodImpl(MethodImplOptions.InternalCall)]
        extern void _cPlayer._VtblGap7_482();

        /// <summary>
        /// extern with InternalCall means the runtime supplies the body by calling the COM object,
        /// so none of these members has C# code.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        public virtual extern int Init([In, Optional, MarshalAs(UnmanagedType.BStr)] string sKey);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        public virtual extern int DeInit();

        /// <summary>
        /// Implemented explicitly because the class also has an event named OpenMedia, and a class
        /// cannot declare a method and an event with the same name. To reach this method, call it
        /// through a _cPlayer reference.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        extern bool _cPlayer.OpenMedia([In, MarshalAs(UnmanagedType.BStr)] string fName);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809382)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object MediaReset();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object MediaPlay();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809384)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object MediaStop();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809385)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object MediaPause();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809387)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object MediaPlayRepeat();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809388)]
        public virtual extern int MediaStatus();

        [DispId(1610809389)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int MediaLength();

        [DispId(1610809390)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object MediaSeek([In] int lPos);

        [DispId(1610809391)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int MediaPosition();

        [DispId(1610809392)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void EndPlay();

        [DispId(1610809393)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string SecondsAsTimeString([In] int Seconds);

        /// <summary>
        /// Adding or removing a handler here goes through __cPlayer_Event, whose ComEventInterface
        /// attribute hands the work to __cPlayer_EventProvider.
        /// </summary>
        public virtual extern event __cPlayer_ErrorEventHandler Error;

        public virtual extern event __cPlayer_OpenMediaEventHandler OpenMedia;

        public virtual extern event __cPlayer_PlayEventHandler Play;

        public virtual extern event __cPlayer_StopPlayEventHandler StopPlay;

        public virtual extern event __cPlayer_PauseEventHandler Pause;
    }
    /// <summary>
    /// The coclass interface: _cPlayer with the events of __cPlayer, created as cPlayerClass.
    /// </summary>
    [ComImport]
    [Guid("074551D1-773F-4F68-AAFF-D131EB40ED56")]
    [CoClass(typeof(cPlayerClass))]
    public interface cPlayer : _cPlayer, __cPlayer_Event {
    }
    /// <summary>
    /// The events of __cPlayer as .NET events; the runtime hands adds and removes to
    /// __cPlayer_EventProvider.
    /// </summary>
    [ComEventInterface(typeof(__cPlayer), typeof(__cPlayer_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface __cPlayer_Event {
        /// <summary>
        /// Each event has the same parameters as the __cPlayer method with the same name, through
        /// its delegate type.
        /// </summary>
        event __cPlayer_ErrorEventHandler Error;

        event __cPlayer_OpenMediaEventHandler OpenMedia;

        event __cPlayer_PlayEventHandler Play;

        event __cPlayer_StopPlayEventHandler StopPlay;

        event __cPlayer_PauseEventHandler Pause;
    }
    internal sealed partial class __cPlayer_EventProvider {
        /// <summary>
        /// Called by Dispose: unadvises every sink still in the list and releases the connection
        /// point, under the same lock as add and remove. Like a finalizer it throws nothing: a
        /// connection point that is no COM object makes ReleaseComObject throw.
        /// </summary>
#pragma warning disable 465
        public void Finalize() {
#pragma warning restore 465
            // Takes the same lock as add and remove, so no handler is added or removed while sinks
            // are being unadvised.
            Monitor.Enter(this);
            try {
                // Null when no handler is attached or after an earlier call, so a second Dispose
                // does nothing more.
                if (m_ConnectionPoint != null) {
                    // The list is non-null here, because Init sets it together with the connection
                    // point, and remove and this method clear both together.
                    foreach (__cPlayer_SinkHelper oSink in m_aEventSinkHelpers) {
                        m_ConnectionPoint.Unadvise(oSink.m_dwCookie);
                    }
                    // The field is cleared before the release, so a later add sees null and calls
                    // Init again. If an Unadvise above throws, the catch drops the exception, and
                    // both fields keep their values.
                    UCOMIConnectionPoint oConnectionPoint = m_ConnectionPoint;
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                    Marshal.ReleaseComObject(oConnectionPoint);
                }
            } catch (Exception) {
            } finally {
                Monitor.Exit(this);
            }
        }
    }
}
#pragma warning restore 1591
