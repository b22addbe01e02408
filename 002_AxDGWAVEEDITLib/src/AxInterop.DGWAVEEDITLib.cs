/*
 * Forwards COM events from the wave-edit control to .NET events. The multicaster implements the
 * COM event interface, wraps each callback's arguments in an event object and hands it to the
 * owning AxDGWaveEdit through its Raise methods, with that wrapper as sender. ChangeMouse and
 * Progress each carry one value and have their own argument class and delegate type; ChangePlayer
 * and ChangeView pass a plain EventArgs.
 */
namespace AxDGWAVEEDITLib
{
    using ComTypes = System.Runtime.InteropServices.ComTypes;
    using System;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;
    
    
    public class _DDGWaveEditEvents_ChangeMouseEvent
    {
        public int lSample;
        public _DDGWaveEditEvents_ChangeMouseEvent(int lSample)
        {
            this.lSample = lSample;
        }
    }
    
    public class _DDGWaveEditEvents_ProgressEvent
    {
        
        public float fPercent;
        
        public _DDGWaveEditEvents_ProgressEvent(float fPercent)
        {
            this.fPercent = fPercent;
        }
    }
    
    /// <summary>
    ///     Event multicaster for DGWaveEdit Control
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxDGWaveEditEventMulticaster : DGWAVEEDITLib._DDGWaveEditEvents
    {
        
        /// <summary>
        /// Set once by the constructor. Every callback dereferences it, so it must not be null.
        /// </summary>
        private AxDGWaveEdit parent;
        
        public AxDGWaveEditEventMulticaster(AxDGWaveEdit parent)
        {
            this.parent = parent;
        }
        
        public virtual void ChangeMouse(int lSample)
        {
            _DDGWaveEditEvents_ChangeMouseEvent e = new _DDGWaveEditEvents_ChangeMouseEvent(lSample);
            // The sender is the wrapper control, not this multicaster, so handlers see the control
            // that raised the event.
            parent.RaiseOnChangeMouse(parent, e);
        }
        
        public virtual void ChangePlayer()
        {
            // There is no payload here, so a new empty EventArgs is built on each callback.
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnChangePlayer(parent, e);
        }
        
        public virtual void ChangeView()
        {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnChangeView(parent, e);
        }
        
        public virtual void Progress(float fPercent)
        {
            _DDGWaveEditEvents_ProgressEvent e = new _DDGWaveEditEvents_ProgressEvent(fPercent);
            parent.RaiseOnProgress(parent, e);
        }
    }
    
    public delegate void _DDGWaveEditEvents_ChangeMouseEventHandler(object sender, _DDGWaveEditEvents_ChangeMouseEvent e);
    
    public delegate void _DDGWaveEditEvents_ProgressEventHandler(object sender, _DDGWaveEditEvents_ProgressEvent e);
}
