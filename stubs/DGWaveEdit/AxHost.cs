// Stand-in for System.Windows.Forms.AxHost, which under Mono hosts no ActiveX control. Declared in
// namespace AxDGWAVEEDITLib, it is the base that AxDGWaveEdit binds to. There is no COM here: at
// EndInit the control is created from the class in the loaded assemblies whose Guid is the CLSID,
// as COM would create it from the registry, and then handed to the wrapper as its ocx.
namespace AxDGWAVEEDITLib
{
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.Linq;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;

    public class AxHost : Control, ISupportInitialize
    {
        private readonly Guid clsid;
        private object ocx;
        private AboutBoxDelegate aboutBoxDelegate;

        protected AxHost(string clsid)
        {
            this.clsid = new Guid(clsid);
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public System.Windows.Forms.AxHost.State OcxState { get; set; }

        public void BeginInit()
        {
        }

        public void EndInit()
        {
            if (ocx != null)
            {
                return;
            }
            Type type = AppDomain.CurrentDomain.GetAssemblies()
                .SelectMany(a => a.GetTypes())
                .FirstOrDefault(t => t.IsClass && !t.IsImport && t.IsDefined(typeof(GuidAttribute), false) && t.GUID == clsid);
            if (type == null)
            {
                throw new COMException("Class not registered: {" + clsid + "}");
            }
            ocx = Activator.CreateInstance(type);
            AttachInterfaces();
            CreateSink();
        }

        public object GetOcx()
        {
            return ocx;
        }

        protected virtual void AttachInterfaces()
        {
        }

        protected virtual void CreateSink()
        {
        }

        protected virtual void DetachSink()
        {
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && ocx != null)
            {
                DetachSink();
                ocx = null;
            }
            base.Dispose(disposing);
        }

        protected void SetAboutBoxDelegate(AboutBoxDelegate d)
        {
            aboutBoxDelegate += d;
        }

        protected static Color GetColorFromOleColor(uint color)
        {
            return ColorTranslator.FromOle((int)color);
        }

        protected static uint GetOleColorFromColor(Color color)
        {
            return (uint)ColorTranslator.ToOle(color);
        }

        [AttributeUsage(AttributeTargets.Class, Inherited = false)]
        public sealed class ClsidAttribute : Attribute
        {
            public ClsidAttribute(string clsid)
            {
                Value = clsid;
            }

            public string Value { get; }
        }

        protected delegate void AboutBoxDelegate();

        public enum ActiveXInvokeKind
        {
            MethodInvoke,
            PropertyGet,
            PropertySet
        }

        public class InvalidActiveXStateException : Exception
        {
            public InvalidActiveXStateException(string name, ActiveXInvokeKind kind)
                : base("The control is not created, so " + name + " (" + kind + ") cannot be used.")
            {
            }
        }

        /// <summary>
        /// Connects an event sink to a control that keeps its sinks (IEventSource), as a COM
        /// connection point would; Disconnect removes it.
        /// </summary>
        public class ConnectionPointCookie
        {
            private IEventSource source;
            private readonly object sink;

            public ConnectionPointCookie(object source, object sink, Type eventInterface)
            {
                if (!eventInterface.IsInstanceOfType(sink) || !(source is IEventSource))
                {
                    throw new ArgumentException("The control has no connection point for " + eventInterface.Name);
                }
                this.source = (IEventSource)source;
                this.sink = sink;
                this.source.Advise(sink);
            }

            public void Disconnect()
            {
                if (source != null)
                {
                    source.Unadvise(sink);
                    source = null;
                }
            }
        }
    }

    /// <summary>
    /// A control created through AxHost that raises events to the sinks connected to it.
    /// </summary>
    public interface IEventSource
    {
        void Advise(object sink);
        void Unadvise(object sink);
    }
}
