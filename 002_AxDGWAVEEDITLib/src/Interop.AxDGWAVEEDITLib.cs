/*
 * Hosts a COM ActiveX control inside a Windows Forms AxHost so .NET code can place it on a form,
 * read and write its properties, call its methods and receive its events. The control's interface
 * covers sample format, the cursor, selection and view ranges, colors, playback and recording,
 * file loading and saving, clipboard-style edits and a set of Fx operations. AxHost creates the
 * COM object from the class ID, and AttachInterfaces then stores its typed dispatch interface in
 * the ocx field. Every property and method afterward forwards through ocx and throws
 * InvalidActiveXStateException while ocx is still null. CreateSink advises an event multicaster on
 * the control's event interface and keeps the cookie so DetachSink can disconnect it later.
 * Control events come back through the four internal RaiseOn methods, which re-raise them as
 * ordinary .NET events on this wrapper.
 */
namespace AxDGWAVEEDITLib
{
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    using System.Security.Permissions;
    using System.Windows.Forms;
    
    /// <summary>
    /// DefaultEvent makes the forms designer wire up ChangeMouse when the control is
    /// double-clicked, and DesignTimeVisible lets it appear on design surfaces. ClsidAttribute
    /// records the same class ID string that the constructor passes to AxHost, so change both
    /// together or they will name different objects.
    /// </summary>
    [DefaultEvent("ChangeMouse")]
    [AxHost.ClsidAttribute("{232419a7-ed0b-4af3-a9ae-fd15e0881c17}")]
    [DesignTimeVisible(true)]
    public class AxDGWaveEdit : AxHost
    {
        /// <summary>
        /// Typed dispatch interface of the hosted object. It stays null until AttachInterfaces
        /// succeeds. Each member checks it before forwarding, so a call made too early throws
        /// InvalidActiveXStateException instead of a NullReferenceException.
        /// </summary>
        private DGWAVEEDITLib._DDGWaveEdit ocx;
        /// <summary>
        /// Sink object handed to the connection point in CreateSink. Holding it in a field keeps a
        /// managed reference to it for as long as this wrapper exists.
        /// </summary>
        private AxDGWaveEditEventMulticaster eventMulticaster;
        /// <summary>
        /// Advise connection created in CreateSink and used only by DetachSink to disconnect. It
        /// stays null if CreateSink failed before assigning it.
        /// </summary>
        private ConnectionPointCookie cookie;
        
        /// <summary>
        /// AxHost uses the class ID passed to the base constructor to create the COM object later.
        /// No interface is attached yet, so ocx is still null when this constructor returns.
        /// </summary>
        public AxDGWaveEdit() : 
                base("232419a7-ed0b-4af3-a9ae-fd15e0881c17")
        {
            // Registers AboutBox as the handler AxHost calls when asked to show the control's
            // About box. AboutBox checks ocx first, so a request made before the object is
            // attached throws rather than showing anything.
            SetAboutBoxDelegate(new AboutBoxDelegate(AboutBox));
        }
        
        /// <summary>
        /// Like every property in this class, this one is hidden from designer serialization, so
        /// design-time values are not written into generated form code. DispId 2 fixes the dispatch
        /// ID used for the COM call. The value is forwarded as a plain int with no range check in
        /// this wrapper.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(2)]
        public virtual int BitsPerSample
        {
            get
            {
                // Reading before AttachInterfaces has stored ocx, or after it failed, throws with
                // PropertyGet as the invoke kind, so the exception names both the property and the
                // direction of access.
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("BitsPerSample", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.BitsPerSample;
            }
            set
            {
                // The setter makes the same check but reports PropertySet, which lets a caller
                // tell a failed write from a failed read of the same property.
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("BitsPerSample", AxHost.ActiveXInvokeKind.PropertySet);
                }
                // The value goes to the control unchanged and the wrapper keeps no copy, so the
                // next read returns whatever the control itself holds.
                this.ocx.BitsPerSample = value;
            }
        }
        
        /// <summary>
        /// Dispatch ID 3. It is forwarded as an int with no validation here, the same as
        /// BitsPerSample and SamplesPerSec.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(3)]
        public virtual int Channels
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("Channels", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Channels;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("Channels", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Channels = value;
            }
        }
        
        /// <summary>
        /// Dispatch ID 4. It is a plain int pass-through; the wrapper adds no unit conversion.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(4)]
        public virtual int SamplesPerSec
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("SamplesPerSec", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.SamplesPerSec;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("SamplesPerSec", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.SamplesPerSec = value;
            }
        }
        
        /// <summary>
        /// Dispatch ID 5. The float crosses to the control as-is, with no rounding or clamping in
        /// this wrapper.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(5)]
        public virtual float PanFactor
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("PanFactor", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.PanFactor;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("PanFactor", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.PanFactor = value;
            }
        }
        
        /// <summary>
        /// Dispatch ID 6. This is a separate dispatch member from Zoom (DispId 17); the wrapper
        /// forwards the two independently and does not relate one to the other.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(6)]
        public virtual float ZoomFactor
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("ZoomFactor", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ZoomFactor;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("ZoomFactor", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ZoomFactor = value;
            }
        }
        
        /// <summary>
        /// Dispatch ID 7. The property is writable as well as readable here, and both directions
        /// forward the int unchanged.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(7)]
        public virtual int WaveLength
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("WaveLength", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.WaveLength;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("WaveLength", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.WaveLength = value;
            }
        }
        
        /// <summary>
        /// Dispatch ID 8. The string is passed through untouched, and a null or empty value is not
        /// rejected here, so how it is handled depends entirely on the control.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(8)]
        public virtual string FileName
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("FileName", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.FileName;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("FileName", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.FileName = value;
            }
        }
        
        /// <summary>
        /// Dispatch ID 9. The int is forwarded without interpretation; Load and SaveAs also take a
        /// separate lFormat argument of their own.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(9)]
        public virtual int Format
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("Format", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Format;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("Format", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Format = value;
            }
        }
        
        /// <summary>
        /// The Ctl prefix is needed because Control already defines BackColor. This property
        /// reaches the control's own BackColor member (DispId 10) through COM rather than the host
        /// window's color. ComAliasName records that the COM type underneath is an unsigned 32-bit
        /// OLE color.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(10)]
        [ComAliasName("System.UInt32")]
        public virtual Color CtlBackColor
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("CtlBackColor", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // GetColorFromOleColor converts the control's OLE color into a Color. OLE colors
                // keep red in the low byte, so a stored 0x000000FF reads back as red.
                return AxHost.GetColorFromOleColor(this.ocx.BackColor);
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("CtlBackColor", AxHost.ActiveXInvokeKind.PropertySet);
                }
                // This is the reverse conversion: assigning Color.Red writes 0x000000FF to the
                // control.
                this.ocx.BackColor = AxHost.GetOleColorFromColor(value);
            }
        }
        
        /// <summary>
        /// Dispatch ID 11. It uses the same OLE color conversion as CtlBackColor in both
        /// directions, so a Color round-trips through its 32-bit OLE form.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(11)]
        [ComAliasName("System.UInt32")]
        public virtual Color WaveColor
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("WaveColor", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return AxHost.GetColorFromOleColor(this.ocx.WaveColor);
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("WaveColor", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.WaveColor = AxHost.GetOleColorFromColor(value);
            }
        }
        
        /// <summary>
        /// Dispatch ID 12. It uses the same Color-to-OLE conversion; the control only ever receives
        /// the 32-bit value.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(12)]
        [ComAliasName("System.UInt32")]
        public virtual Color CursorColor
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("CursorColor", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return AxHost.GetColorFromOleColor(this.ocx.CursorColor);
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("CursorColor", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.CursorColor = AxHost.GetOleColorFromColor(value);
            }
        }
        
        /// <summary>
        /// The Ctl prefix avoids a clash with Control.Top. This reads and writes the control's own
        /// Top member (DispId 13) through COM instead of going through the host window's
        /// Control.Top.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(13)]
        public virtual int CtlTop
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("CtlTop", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Top;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("CtlTop", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Top = value;
            }
        }
        
        /// <summary>
        /// The Ctl prefix avoids a clash with Control.Left. It forwards to the control's Left
        /// member (DispId 14) as a plain int.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(14)]
        public virtual int CtlLeft
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("CtlLeft", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Left;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("CtlLeft", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Left = value;
            }
        }
        
        /// <summary>
        /// The Ctl prefix avoids a clash with Control.Width. It forwards to the control's Width
        /// member (DispId 15), not the host window's size.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(15)]
        public virtual int CtlWidth
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("CtlWidth", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Width;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("CtlWidth", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Width = value;
            }
        }
        
        /// <summary>
        /// The Ctl prefix avoids a clash with Control.Height. It forwards to the control's Height
        /// member (DispId 16).
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(16)]
        public virtual int CtlHeight
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("CtlHeight", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Height;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("CtlHeight", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Height = value;
            }
        }
        
        /// <summary>
        /// Dispatch ID 17, a float distinct from ZoomFactor. ZoomIn and ZoomOut are separate
        /// methods; this wrapper does not update this property itself when they run.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(17)]
        public virtual float Zoom
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("Zoom", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Zoom;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("Zoom", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Zoom = value;
            }
        }
        
        /// <summary>
        /// Dispatch ID 18. The int is forwarded without checking it against WaveLength or any other
        /// bound.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(18)]
        public virtual int CursorPos
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("CursorPos", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.CursorPos;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("CursorPos", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.CursorPos = value;
            }
        }
        
        /// <summary>
        /// Dispatch ID 19. SelectBegin and SelectEnd are forwarded separately, and nothing here
        /// checks that begin is at most end, so any ordering rule belongs to the control.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(19)]
        public virtual int SelectBegin
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("SelectBegin", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.SelectBegin;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("SelectBegin", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.SelectBegin = value;
            }
        }
        
        /// <summary>
        /// Dispatch ID 20. Setting it does not touch SelectBegin in this wrapper; each property is
        /// its own COM call.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(20)]
        public virtual int SelectEnd
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("SelectEnd", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.SelectEnd;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("SelectEnd", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.SelectEnd = value;
            }
        }
        
        /// <summary>
        /// Dispatch ID 21. ViewBegin and ViewEnd are forwarded independently, with no ordering or
        /// range check in this wrapper.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(21)]
        public virtual int ViewBegin
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("ViewBegin", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ViewBegin;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("ViewBegin", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ViewBegin = value;
            }
        }
        
        /// <summary>
        /// Dispatch ID 22. The paired ViewBegin is not read or adjusted when this is set.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(22)]
        public virtual int ViewEnd
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("ViewEnd", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ViewEnd;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("ViewEnd", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ViewEnd = value;
            }
        }
        
        /// <summary>
        /// Dispatch ID 23. It is exposed as a writable int, and the wrapper attaches no meaning to
        /// any value.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(23)]
        public virtual int PlayerStatus
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("PlayerStatus", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.PlayerStatus;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("PlayerStatus", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.PlayerStatus = value;
            }
        }
        
        /// <summary>
        /// Dispatch ID 24. The bool is forwarded in both directions with no extra logic.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(24)]
        public virtual bool PlayLoop
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("PlayLoop", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.PlayLoop;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("PlayLoop", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.PlayLoop = value;
            }
        }
        
        /// <summary>
        /// Dispatch ID 1 is the lowest ID here even though the property is declared near the end.
        /// Dispatch calls go by ID, so declaration order has no effect on them.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(1)]
        public virtual string Key
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("Key", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Key;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("Key", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Key = value;
            }
        }
        
        /// <summary>
        /// Dispatch ID 25. The float is read and written straight through.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(25)]
        public virtual float PlayTime
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("PlayTime", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.PlayTime;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("PlayTime", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.PlayTime = value;
            }
        }
        
        /// <summary>
        /// Dispatch ID 26. The float is forwarded unchanged; Record takes its own fMaxTime argument
        /// separately.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(26)]
        public virtual float RecordTime
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("RecordTime", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.RecordTime;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("RecordTime", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.RecordTime = value;
            }
        }
        
        // --- Events --------------------------------------------------
        
        public event _DDGWaveEditEvents_ChangeMouseEventHandler ChangeMouse;

        /// <summary>
        /// Declared with plain EventHandler, so subscribers get only the sender and the EventArgs
        /// passed to RaiseOnChangePlayer.
        /// </summary>
        public event EventHandler ChangePlayer;

        /// <summary>
        /// Declared with plain EventHandler and raised through RaiseOnChangeView.
        /// </summary>
        public event EventHandler ChangeView;

        /// <summary>
        /// Subscribers receive the _DDGWaveEditEvents_ProgressEvent object that is passed to
        /// RaiseOnProgress.
        /// </summary>
        public event _DDGWaveEditEvents_ProgressEventHandler Progress;
        
        
        // --- Methods -------------------------------------------------
        
        public virtual int ZoomIn()
        {
            // Methods report a missing object with MethodInvoke as the invoke kind, which
            // separates them from property failures in the exception.
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("ZoomIn", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // The int result is the control's own return value, handed back uninterpreted. The
            // same holds for every int-returning method below.
            return this.ocx.ZoomIn();
        }
        
        public virtual int ZoomOut()
        {
            // Same guard as ZoomIn. Neither method changes Zoom or ZoomFactor in this wrapper; any
            // change happens inside the control.
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("ZoomOut", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.ZoomOut();
        }
        
        public virtual void Delete()
        {
            // Delete returns nothing, so the caller gets no status from it and only a COM failure
            // would show up as an exception.
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("Delete", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Delete();
        }
        
        public virtual int DeSelect()
        {
            // DeSelect takes no arguments and returns the control's int unchanged.
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("DeSelect", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.DeSelect();
        }
        
        public virtual int Cut()
        {
            // Cut, Copy and Paste take no arguments, so whatever range or position they act on
            // comes from state the control already holds, not from parameters.
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("Cut", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.Cut();
        }
        
        public virtual int Copy()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("Copy", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.Copy();
        }
        
        public virtual int Paste()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("Paste", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.Paste();
        }
        
        public virtual int Undo()
        {
            // Undo forwards with no arguments; the wrapper keeps no history of its own.
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("Undo", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.Undo();
        }
        
        public virtual float SamplesToTime(int lSample)
        {
            // The conversion happens entirely inside the control. The wrapper adds no arithmetic,
            // so rounding and out-of-range behavior are decided there.
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("SamplesToTime", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SamplesToTime(lSample);
        }
        
        public virtual int TimeToSample(float fTime)
        {
            // This is the inverse direction, float to int, and it is also computed by the control
            // alone.
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("TimeToSample", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.TimeToSample(fTime);
        }
        
        public virtual int SelectAll()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("SelectAll", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SelectAll();
        }
        
        public virtual void ScrollTo(int lPos)
        {
            // lPos is passed through without being checked against ViewBegin, ViewEnd or
            // WaveLength.
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("ScrollTo", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.ScrollTo(lPos);
        }
        
        public virtual void FxAmplify(float fGain)
        {
            // fGain reaches the control unscaled; the wrapper does no dB or ratio conversion.
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("FxAmplify", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.FxAmplify(fGain);
        }
        
        public virtual void FxFadeIn()
        {
            // FxFadeIn, FxFadeOut, FxInvert, FxSilence and FxReverse take no arguments, so their
            // extent is whatever state the control holds at the time of the call.
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("FxFadeIn", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.FxFadeIn();
        }
        
        public virtual void FxFadeOut()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("FxFadeOut", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.FxFadeOut();
        }
        
        public virtual void FxInsertSilence(float fTime)
        {
            // fTime is forwarded as a float. Use SamplesToTime if the amount is known in samples.
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("FxInsertSilence", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.FxInsertSilence(fTime);
        }
        
        public virtual void FxInvert()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("FxInvert", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.FxInvert();
        }
        
        public virtual void FxLowPassFilter(float fFCut)
        {
            // The cutoff argument is passed unchanged, with no check against SamplesPerSec.
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("FxLowPassFilter", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.FxLowPassFilter(fFCut);
        }
        
        public virtual void FxHighPassFilter(float fFCut)
        {
            // The cutoff is forwarded as-is, the same as for the low-pass filter.
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("FxHighPassFilter", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.FxHighPassFilter(fFCut);
        }
        
        public virtual void FxSilence()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("FxSilence", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.FxSilence();
        }
        
        public virtual void FxEcho(float fDelay, float fDecay)
        {
            // Both fDelay and fDecay are forwarded in the order given, with no validation here.
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("FxEcho", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.FxEcho(fDelay, fDecay);
        }
        
        public virtual void FxReverse()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("FxReverse", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.FxReverse();
        }
        
        public virtual void FxBandPassFilter(float fFLow, float fFHigh)
        {
            // fFLow and fFHigh are not checked for order here, so swapping them reaches the
            // control as given.
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("FxBandPassFilter", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.FxBandPassFilter(fFLow, fFHigh);
        }
        
        public virtual void FxBandStopFilter(float fFLow, float fFHigh)
        {
            // The same two-frequency pass-through as FxBandPassFilter, with no ordering check.
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("FxBandStopFilter", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.FxBandStopFilter(fFLow, fFHigh);
        }
        
        public virtual int ManualSelect(double selectstart, double selectEnd)
        {
            // This method takes doubles, unlike the int SelectBegin and SelectEnd properties. The
            // values are passed without conversion and the result is returned uninterpreted.
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("ManualSelect", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.ManualSelect(selectstart, selectEnd);
        }
        
        public virtual void FxBassBoost(float fFrequency, float fGain)
        {
            // fFrequency and fGain go straight to the control in that order.
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("FxBassBoost", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.FxBassBoost(fFrequency, fGain);
        }
        
        public virtual void FxNoiseRemoval(bool bGetProfile, bool bLevel)
        {
            // Two independent flags are forwarded unchanged; the wrapper attaches no meaning to
            // their combination.
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("FxNoiseRemoval", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.FxNoiseRemoval(bGetProfile, bLevel);
        }
        
        public virtual void AboutBox()
        {
            // This is also the target of the AboutBox delegate registered in the constructor, so
            // the same missing-object check applies to designer requests.
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("AboutBox", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.AboutBox();
        }
        
        public virtual int Close()
        {
            // Close returns the control's int; ocx itself stays set, so later calls still reach
            // the control.
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("Close", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.Close();
        }
        
        public virtual int Load(string sFileName, int lFormat)
        {
            // sFileName and lFormat pass straight through. Nothing here checks that the file
            // exists or that the format value is valid.
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("Load", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.Load(sFileName, lFormat);
        }
        
        public virtual int NewFile(int lChannels, int lSamplesPerSec, int lBitsPerSample)
        {
            // The three arguments are forwarded in this order (channels, samples per second, bits
            // per sample), and no value is validated here.
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("NewFile", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.NewFile(lChannels, lSamplesPerSec, lBitsPerSample);
        }
        
        public virtual int Play()
        {
            // Play, Stop, Pause and Continue take no arguments and each returns the control's int
            // uninterpreted.
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("Play", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.Play();
        }
        
        public virtual int Stop()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("Stop", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.Stop();
        }
        
        public virtual int Pause()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("Pause", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.Pause();
        }
        
        public virtual int Continue()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("Continue", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.Continue();
        }
        
        public virtual int Save()
        {
            // Save takes no path, so the target comes from state the control holds. SaveAs
            // supplies a path and format explicitly.
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("Save", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.Save();
        }
        
        public virtual int SaveAs(string sFileName, int lFormat)
        {
            // Both arguments pass through unchanged, with the same lack of checks as Load.
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("SaveAs", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SaveAs(sFileName, lFormat);
        }
        
        public virtual int PanLeft()
        {
            // PanLeft and PanRight take no arguments. This wrapper does not update PanFactor
            // itself.
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("PanLeft", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.PanLeft();
        }
        
        public virtual int PanRight()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("PanRight", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.PanRight();
        }
        
        public virtual int Record(float fMaxTime)
        {
            // fMaxTime is forwarded unchanged; the wrapper imposes no limit of its own.
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("Record", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.Record(fMaxTime);
        }
        
        /// <summary>
        /// This relies on AttachInterfaces having stored ocx already, because the connection is
        /// advised on that object.
        /// </summary>
        protected override void CreateSink()
        {
            // Create a new sink and advise for connection points
            // raising events.
            try
            {
                // The multicaster is created first because the cookie needs a sink object to
                // advise. It receives this wrapper, which is the reference the DetachSink comment
                // refers to.
                this.eventMulticaster = new AxDGWaveEditEventMulticaster(this);
                // typeof names the outgoing event interface whose connection point is used. If
                // this throws, the empty catch leaves cookie unset, the wrapper raises no events,
                // and no exception reaches the caller.
                this.cookie = new AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(DGWAVEEDITLib._DDGWaveEditEvents));
            }
            catch (System.Exception )
            {
            }
        }
        
        protected override void DetachSink()
        {
            // Detach and release the sink and its reference to us.
            try
            {
                // If CreateSink never produced a cookie, this dereference throws and the catch
                // absorbs it, so detaching with no connection has no effect.
                this.cookie.Disconnect();
            }
            catch (System.Exception )
            {
            }
        }
        
        protected override void AttachInterfaces()
        {
            // Retrieve all the interfaces, properties this COM object supports.
            try
            {
                // GetOcx returns the underlying COM object, and the cast gets the typed interface.
                // If the cast throws, the catch leaves ocx null, and every member then throws
                // InvalidActiveXStateException.
                this.ocx = ((DGWAVEEDITLib._DDGWaveEdit)(this.GetOcx()));
            }
            catch (System.Exception )
            {
            }
        }
        
        // The four methods below raise the events received from the control.
        internal void RaiseOnChangeMouse(object sender, _DDGWaveEditEvents_ChangeMouseEvent e)
        {
            // Checking for null first keeps an event with no subscribers from throwing; the
            // control's event is simply dropped in that case.
            if ((this.ChangeMouse != null))
            {
                this.ChangeMouse(sender, e);
            }
        }
        
        internal void RaiseOnChangePlayer(object sender, System.EventArgs e)
        {
            // Same null check: with no ChangePlayer subscribers the notification is ignored.
            if ((this.ChangePlayer != null))
            {
                this.ChangePlayer(sender, e);
            }
        }
        
        internal void RaiseOnChangeView(object sender, System.EventArgs e)
        {
            // Same null check for ChangeView; the sender and args are passed on untouched.
            if ((this.ChangeView != null))
            {
                this.ChangeView(sender, e);
            }
        }
        
        internal void RaiseOnProgress(object sender, _DDGWaveEditEvents_ProgressEvent e)
        {
            // Same null check for Progress; the event object is handed to subscribers as received,
            // not copied or altered.
            if ((this.Progress != null))
            {
                this.Progress(sender, e);
            }
        }
    }
}
