/*
 * Binds a COM control to managed code. DGWaveEditClass declares every method, property and event
 * accessor as extern, so the runtime routes each call to the native object by its Guid and
 * dispatch ids. Events travel the other way: the control calls methods on a
 * _DDGWaveEditEvents_SinkHelper advised on its connection point, and the helper invokes the one
 * delegate it holds. _DDGWaveEditEvents_EventProvider owns that plumbing: it creates one helper
 * and one Advise cookie per added handler, looks up the connection point lazily on the first add,
 * and releases it when the last handler is removed or on Dispose. The connection point and helper
 * list are shared by all add_, remove_ and Dispose calls and are touched only under lock(this).
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Security.Permissions;

namespace DGWAVEEDITLib {
    /// <summary>
    /// ComImport with the Guid makes new DGWaveEditClass() create the native object by that class
    /// id instead of running managed code, and the TypeLibType flags mark it as a creatable,
    /// licensed control. ComSourceInterfaces names the outgoing event interface in the
    /// nul-separated, double-nul-terminated list format that attribute expects.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), Guid("232419A7-ED0B-4AF3-A9AE-FD15E0881C17"), ComSourceInterfaces("DGWAVEEDITLib._DDGWaveEditEvents\0\0"), ComImport, TypeLibType(TypeLibTypeFlags.FControl | TypeLibTypeFlags.FLicensed | TypeLibTypeFlags.FCanCreate)]
    public class DGWaveEditClass : _DDGWaveEdit, DGWaveEdit, _DDGWaveEditEvents_Event {
        /// <summary>
        /// Each DispId must match the control's own dispatch id: properties use 1 through 26 and
        /// methods 27 through 65, so renumbering one would send the call to a different native
        /// member. PreserveSig stops the marshaler from rewriting these signatures around an
        /// HRESULT, so each int result reaches the caller as a plain value to check.
        /// </summary>
        [DispId(27), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int Close();
        /// <summary>
        /// Load and SaveAs take the file name marshaled as a BSTR plus an int format code, which
        /// this wrapper forwards without checking.
        /// </summary>
        [DispId(28), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int Load([In, MarshalAs(UnmanagedType.BStr)] string sFileName, [In] int lFormat);
        /// <summary>
        /// The three ints are passed by value in the order channels, rate, bits, and share their
        /// types with the writable Channels, SamplesPerSec and BitsPerSample properties.
        /// </summary>
        [DispId(29), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int NewFile([In] int lChannels, [In] int lSamplesPerSec, [In] int lBitsPerSample);
        [DispId(30), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int Play();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(31)]
        public virtual extern int Stop();
        [DispId(32), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int Pause();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(33)]
        public virtual extern int Continue();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(34)]
        public virtual extern int Save();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(35)]
        public virtual extern int SaveAs([In, MarshalAs(UnmanagedType.BStr)] string sFileName, [In] int lFormat);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(36)]
        public virtual extern int PanLeft();
        [DispId(37), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int PanRight();
        [DispId(38), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int Record([In] float fMaxTime);
        [DispId(39), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int ZoomIn();
        [DispId(40), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int ZoomOut();
        /// <summary>
        /// Unlike Cut, Copy, Paste and Undo beside it, Delete is declared void, so a caller gets no
        /// status value back from it.
        /// </summary>
        [DispId(41), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void Delete();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(42)]
        public virtual extern int DeSelect();
        [DispId(43), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int Cut();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(44)]
        public virtual extern int Copy();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(45)]
        public virtual extern int Paste();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(46)]
        public virtual extern int Undo();
        /// <summary>
        /// SamplesToTime and TimeToSample convert between int and float values. They pair the int
        /// position properties further down with float arguments such as those of Record and
        /// FxInsertSilence, and the conversion itself happens in the control.
        /// </summary>
        [DispId(47), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern float SamplesToTime([In] int lSample);
        [DispId(48), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int TimeToSample([In] float fTime);
        [DispId(49), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int SelectAll();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(50)]
        public virtual extern void ScrollTo([In] int lPos);
        /// <summary>
        /// Every Fx method is declared void, so none reports a status. Their float arguments are
        /// passed by value and are checked, if at all, only by the control.
        /// </summary>
        [DispId(51), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void FxAmplify([In] float fGain);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(52)]
        public virtual extern void FxFadeIn();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(53)]
        public virtual extern void FxFadeOut();
        [DispId(54), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void FxInsertSilence([In] float fTime);
        [DispId(55), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void FxInvert();
        [DispId(56), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void FxLowPassFilter([In] float fFCut);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(57)]
        public virtual extern void FxHighPassFilter([In] float fFCut);
        [DispId(58), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void FxSilence();
        [DispId(59), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void FxEcho([In] float fDelay, [In] float fDecay);
        [DispId(60), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void FxReverse();
        [DispId(61), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void FxBandPassFilter([In] float fFLow, [In] float fFHigh);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(62)]
        public virtual extern void FxBandStopFilter([In] float fFLow, [In] float fFHigh);
        /// <summary>
        /// ManualSelect takes its bounds as double, while SelectBegin and SelectEnd below are int;
        /// the values reach the control without conversion here.
        /// </summary>
        [DispId(63), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int ManualSelect([In] double selectstart, [In] double SelectEnd);
        [DispId(64), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void FxBassBoost([In] float fFrequency, [In] float fGain);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(65)]
        public virtual extern void FxNoiseRemoval([In] bool bGetProfile, [In] bool bLevel);
        /// <summary>
        /// -552 is the standard OLE dispatch id DISPID_ABOUTBOX rather than one of the control's
        /// own numbered ids.
        /// </summary>
        [DispId(-552), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void AboutBox();
        /// <summary>
        /// Every property has an extern getter and setter, and each access is a separate native
        /// call. Reading a value twice can therefore give different results if the control changed
        /// it in between.
        /// </summary>
        [DispId(1)]
        public virtual extern string Key { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(2)]
        public virtual extern int BitsPerSample { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(3)]
        public virtual extern int Channels { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(4)]
        public virtual extern int SamplesPerSec { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(5)]
        public virtual extern float PanFactor { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(6)]
        public virtual extern float ZoomFactor { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(7)]
        public virtual extern int WaveLength { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(8)]
        public virtual extern string FileName { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(9)]
        public virtual extern int Format { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// The three colour properties are plain uint values; the wrapper does not convert them to
        /// or from System.Drawing types.
        /// </summary>
        [DispId(10)]
        public virtual extern uint BackColor { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(11)]
        public virtual extern uint WaveColor { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(12)]
        public virtual extern uint CursorColor { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(13)]
        public virtual extern int Top { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(14)]
        public virtual extern int Left { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(15)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(16)]
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(17)]
        public virtual extern float Zoom { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(18)]
        public virtual extern int CursorPos { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(19)]
        public virtual extern int SelectBegin { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(20)]
        public virtual extern int SelectEnd { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(21)]
        public virtual extern int ViewBegin { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(22)]
        public virtual extern int ViewEnd { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(23)]
        public virtual extern int PlayerStatus { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(24)]
        public virtual extern bool PlayLoop { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(25)]
        public virtual extern float PlayTime { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(26)]
        public virtual extern float RecordTime { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// These add_ and remove_ pairs implement the event accessors of _DDGWaveEditEvents_Event.
        /// Like the members above they have no managed body, so subscription goes through the
        /// runtime rather than through code in this class.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void add_ChangeMouse([In] _DDGWaveEditEvents_ChangeMouseEventHandler eventSink);
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void remove_ChangeMouse([In] _DDGWaveEditEvents_ChangeMouseEventHandler eventSink);
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void add_ChangePlayer([In] _DDGWaveEditEvents_ChangePlayerEventHandler eventSink);
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void remove_ChangePlayer([In] _DDGWaveEditEvents_ChangePlayerEventHandler eventSink);
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void add_ChangeView([In] _DDGWaveEditEvents_ChangeViewEventHandler eventSink);
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void remove_ChangeView([In] _DDGWaveEditEvents_ChangeViewEventHandler eventSink);
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void add_Progress([In] _DDGWaveEditEvents_ProgressEventHandler eventSink);
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void remove_Progress([In] _DDGWaveEditEvents_ProgressEventHandler eventSink);
    }

    /// <summary>
    /// Object handed to the control's connection point by _DDGWaveEditEvents_EventProvider. It
    /// implements the outgoing interface, so the control calls its four methods directly, and
    /// FHidden keeps it out of type-library browsers.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _DDGWaveEditEvents_SinkHelper : _DDGWaveEditEvents {
        /// <summary>
        /// The provider's add_ methods set exactly one of these four delegates per helper and leave
        /// the other three null. For example, a helper advised for ChangeMouse ignores ChangeView
        /// calls.
        /// </summary>
        public _DDGWaveEditEvents_ChangeMouseEventHandler m_ChangeMouseDelegate;
        public _DDGWaveEditEvents_ChangePlayerEventHandler m_ChangePlayerDelegate;
        public _DDGWaveEditEvents_ChangeViewEventHandler m_ChangeViewDelegate;
        public _DDGWaveEditEvents_ProgressEventHandler m_ProgressDelegate;
        /// <summary>
        /// Cookie returned by IConnectionPoint.Advise; Unadvise needs this value to disconnect this
        /// particular helper.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// The null checks matter for two reasons. The control raises each event on every advised
        /// helper, including helpers made for other events. The provider also assigns the delegate
        /// only after Advise returns, so an event arriving in that gap is dropped instead of
        /// throwing NullReferenceException.
        /// </summary>
        public void ChangeMouse(int lSample) {
            if (this.m_ChangeMouseDelegate != null) {
                this.m_ChangeMouseDelegate(lSample);
            }
        }

        public void ChangePlayer() {
            if (this.m_ChangePlayerDelegate != null) {
                this.m_ChangePlayerDelegate();
            }
        }

        public void ChangeView() {
            if (this.m_ChangeViewDelegate != null) {
                this.m_ChangeViewDelegate();
            }
        }

        /// <summary>
        /// fPercent is forwarded unchanged; no range is enforced here.
        /// </summary>
        public void Progress(float fPercent) {
            if (this.m_ProgressDelegate != null) {
                this.m_ProgressDelegate(fPercent);
            }
        }
        /// <summary>
        /// Internal, so within the shown code only the event provider's add_ methods create
        /// helpers; each starts with no cookie and no delegates.
        /// </summary>
        internal _DDGWaveEditEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_ChangeMouseDelegate = null;
            this.m_ChangePlayerDelegate = null;
            this.m_ChangeViewDelegate = null;
            this.m_ProgressDelegate = null;
        }
    }

    /// <summary>
    /// Turns managed event subscriptions into connection-point Advise calls on a COM object.
    /// m_ConnectionPoint and m_aEventSinkHelpers are either both null, meaning no live
    /// subscriptions, or both set. Init sets them, and the last remove_ or Dispose clears them.
    /// </summary>
    internal sealed class _DDGWaveEditEvents_EventProvider : _DDGWaveEditEvents_Event, IDisposable {
        // Fields
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds one _DDGWaveEditEvents_SinkHelper per successful add_ call, in subscription order;
        /// remove_ searches it front to back.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Connection point for the event interface, found on the first add; null means none is
        /// held.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        // Methods

        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint ppCP = null;
            Guid riid = typeof(_DDGWaveEditEvents).GUID;
            // The riid above names the outgoing event interface. The container hands back
            // the connection point that sinks are advised on.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref riid, out ppCP);
            this.m_ConnectionPoint = ppCP;
            // A fresh list is made on every lookup, because the previous one was set to null when
            // the connection point was released.
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Each call creates a new helper and a new Advise connection, even for a delegate already
        /// subscribed. Adding handler A twice leaves two helpers, so A then runs twice per
        /// ChangeMouse event.
        /// </summary>
        public void add_ChangeMouse(_DDGWaveEditEvents_ChangeMouseEventHandler eventSink) {
            lock (this) {
                // The first add after construction, after the last remove or after Dispose runs
                // Init here.
                if (this.m_ConnectionPoint == null) {
                    this.Init();
                }
                _DDGWaveEditEvents_SinkHelper element = new _DDGWaveEditEvents_SinkHelper();
                int pdwCookie = 0;
                // If Advise throws, the helper is neither stored nor given a delegate, so the list
                // is left as it was.
                this.m_ConnectionPoint.Advise(element, out pdwCookie);
                element.m_dwCookie = pdwCookie;
                // The delegate is set only after the cookie, so until this line the helper drops
                // any ChangeMouse call it receives.
                element.m_ChangeMouseDelegate = eventSink;
                this.m_aEventSinkHelpers.Add(element);
            }
        }

        /// <summary>
        /// Matching uses Delegate.Equals, which compares target and method, so a different delegate
        /// instance for the same method on the same object also matches. An unknown handler is
        /// ignored. With helpers [h1(A), h2(B)], removing B finds i = 1 and unadvises h2, and since
        /// count was 2 the connection point stays.
        /// </summary>
        public void remove_ChangeMouse(_DDGWaveEditEvents_ChangeMouseEventHandler eventSink) {
            lock (this) {
                // The list is null when nothing is subscribed, so removing before any add, or
                // after Dispose, does nothing.
                if (this.m_aEventSinkHelpers != null) {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++) {
                        _DDGWaveEditEvents_SinkHelper helper = (_DDGWaveEditEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        // Helpers subscribed for other events have a null ChangeMouse delegate and
                        // are skipped.
                        if ((helper.m_ChangeMouseDelegate != null) && helper.m_ChangeMouseDelegate.Equals(eventSink)) {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            // The cookie stored on this helper identifies its own connection, so
                            // only this subscription is disconnected.
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // count was read before RemoveAt, so a value of 1 or less means the
                            // removed helper was the last one. The connection point is then
                            // released and both fields are cleared, so the next add_ call runs
                            // Init again.
                            if (count <= 1) {
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            // break stops after the first match, so a duplicate subscription keeps
                            // its other helpers. It also keeps i from running past the shortened
                            // list.
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same steps as add_ChangeMouse, with the handler stored in m_ChangePlayerDelegate.
        /// </summary>
        public void add_ChangePlayer(_DDGWaveEditEvents_ChangePlayerEventHandler eventSink) {
            lock (this) {
                if (this.m_ConnectionPoint == null) {
                    this.Init();
                }
                _DDGWaveEditEvents_SinkHelper element = new _DDGWaveEditEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(element, out pdwCookie);
                element.m_dwCookie = pdwCookie;
                element.m_ChangePlayerDelegate = eventSink;
                this.m_aEventSinkHelpers.Add(element);
            }
        }

        /// <summary>
        /// Same search as remove_ChangeMouse, matching on m_ChangePlayerDelegate and skipping
        /// helpers where it is null.
        /// </summary>
        public void remove_ChangePlayer(_DDGWaveEditEvents_ChangePlayerEventHandler eventSink) {
            lock (this) {
                if (this.m_aEventSinkHelpers != null) {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++) {
                        _DDGWaveEditEvents_SinkHelper helper = (_DDGWaveEditEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if ((helper.m_ChangePlayerDelegate != null) && helper.m_ChangePlayerDelegate.Equals(eventSink)) {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count <= 1) {
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same steps as add_ChangeMouse, with the handler stored in m_ChangeViewDelegate.
        /// </summary>
        public void add_ChangeView(_DDGWaveEditEvents_ChangeViewEventHandler eventSink) {
            lock (this) {
                if (this.m_ConnectionPoint == null) {
                    this.Init();
                }
                _DDGWaveEditEvents_SinkHelper element = new _DDGWaveEditEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(element, out pdwCookie);
                element.m_dwCookie = pdwCookie;
                element.m_ChangeViewDelegate = eventSink;
                this.m_aEventSinkHelpers.Add(element);
            }
        }

        /// <summary>
        /// Same search as remove_ChangeMouse, matching on m_ChangeViewDelegate.
        /// </summary>
        public void remove_ChangeView(_DDGWaveEditEvents_ChangeViewEventHandler eventSink) {
            lock (this) {
                if (this.m_aEventSinkHelpers != null) {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++) {
                        _DDGWaveEditEvents_SinkHelper helper = (_DDGWaveEditEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if ((helper.m_ChangeViewDelegate != null) && helper.m_ChangeViewDelegate.Equals(eventSink)) {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count <= 1) {
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same steps as add_ChangeMouse, with the handler stored in m_ProgressDelegate.
        /// </summary>
        public void add_Progress(_DDGWaveEditEvents_ProgressEventHandler eventSink) {
            lock (this) {
                if (this.m_ConnectionPoint == null) {
                    this.Init();
                }
                _DDGWaveEditEvents_SinkHelper element = new _DDGWaveEditEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(element, out pdwCookie);
                element.m_dwCookie = pdwCookie;
                element.m_ProgressDelegate = eventSink;
                this.m_aEventSinkHelpers.Add(element);
            }
        }

        /// <summary>
        /// Same search as remove_ChangeMouse, matching on m_ProgressDelegate. The last removal
        /// across all four event kinds releases the shared connection point.
        /// </summary>
        public void remove_Progress(_DDGWaveEditEvents_ProgressEventHandler eventSink) {
            lock (this) {
                if (this.m_aEventSinkHelpers != null) {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++) {
                        _DDGWaveEditEvents_SinkHelper helper = (_DDGWaveEditEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if ((helper.m_ProgressDelegate != null) && helper.m_ProgressDelegate.Equals(eventSink)) {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count <= 1) {
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Only stores the container; no connection is made until the first add_. The cast queries
        /// the object for IConnectionPointContainer and throws InvalidCastException if it lacks
        /// that interface.
        /// </summary>
        public _DDGWaveEditEvents_EventProvider(object container) {
            this.m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)container;
        }

        /// <summary>
        /// Dispose unadvises every sink still connected and releases the connection point, so the
        /// control stops calling handlers that were never removed.
        /// </summary>
        public void Dispose() {
            lock (this) {
                // A null connection point means nothing is advised, so Dispose on a provider with
                // no handlers, or a second Dispose, only suppresses finalization.
                if (this.m_ConnectionPoint != null) {
                    // Each helper is unadvised by its own cookie. The list is not emptied item by
                    // item because it is dropped whole below.
                    foreach (_DDGWaveEditEvents_SinkHelper helper in this.m_aEventSinkHelpers) {
                        this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    }
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                    this.m_ConnectionPoint = null;
                    this.m_aEventSinkHelpers = null;
                }
            }
            // Runs outside the lock and on every path, so the runtime will not finalize this
            // object after Dispose.
            GC.SuppressFinalize(this);
        }
    }
}
