// Stand-in for the DGWaveEdit wave-editing ActiveX control (an .ocx that can't be had here). It is
// created by its CLSID through the AxHost stand-in. It does what the program calls: Load and SaveAs
// of a PCM WAV, SelectAll and FxReverse; Key is kept and not checked. Every other member throws
// NotSupportedException.
namespace DGWaveEditStub
{
    using System;
    using System.Collections.Generic;
    using System.IO;
    using System.Runtime.InteropServices;
    using System.Text;
    using AxDGWAVEEDITLib;
    using DGWAVEEDITLib;

    /// <summary>
    /// Call Load successfully before SelectAll, FxReverse or SaveAs, because those read the stored
    /// fmt bytes and samples, which stay null until a load succeeds; a failed Load leaves the
    /// previous wave in place. SelectAll measures the selection in frames (data length divided by
    /// the block-align field of fmt), FxReverse swaps whole frames within that selection, and both
    /// Load and FxReverse send Progress(100) to each sink added through Advise.
    /// </summary>
    [Guid("232419A7-ED0B-4AF3-A9AE-FD15E0881C17")]
    [ClassInterface(ClassInterfaceType.None)]
    public class WaveEditControl : _DDGWaveEdit, IEventSource
    {
        private readonly List<_DDGWaveEditEvents> sinks = new List<_DDGWaveEditEvents>();
        private byte[] format;
        private byte[] samples;
        private int selectBegin;
        private int selectEnd;

        public string Key { get; set; }

        public void Advise(object sink)
        {
            sinks.Add((_DDGWaveEditEvents)sink);
        }

        public void Unadvise(object sink)
        {
            sinks.Remove((_DDGWaveEditEvents)sink);
        }

        private int BlockAlign
        {
            get { return BitConverter.ToInt16(format, 12); }
        }

        /// <summary>
        /// Reads a RIFF WAVE file with PCM samples: its fmt chunk is kept as it is, its data chunk
        /// becomes the wave. Returns 1, or 0 when the file is not a PCM WAV.
        /// </summary>
        public int Load(string sFileName, int lFormat)
        {
            byte[] fmt = null;
            byte[] data = null;
            using (var reader = new BinaryReader(File.OpenRead(sFileName)))
            {
                if (Encoding.ASCII.GetString(reader.ReadBytes(4)) != "RIFF")
                {
                    return 0;
                }
                reader.ReadInt32();
                if (Encoding.ASCII.GetString(reader.ReadBytes(4)) != "WAVE")
                {
                    return 0;
                }
                while (reader.BaseStream.Position + 8 <= reader.BaseStream.Length)
                {
                    string id = Encoding.ASCII.GetString(reader.ReadBytes(4));
                    int size = reader.ReadInt32();
                    byte[] body = reader.ReadBytes(size);
                    if ((size & 1) == 1 && reader.BaseStream.Position < reader.BaseStream.Length)
                    {
                        reader.ReadByte();
                    }
                    if (id == "fmt ")
                    {
                        fmt = body;
                    }
                    else if (id == "data")
                    {
                        data = body;
                    }
                }
            }
            if (fmt == null || data == null || BitConverter.ToInt16(fmt, 0) != 1)
            {
                return 0;
            }
            format = fmt;
            samples = data;
            selectBegin = 0;
            selectEnd = 0;
            RaiseProgress();
            return 1;
        }

        public int SelectAll()
        {
            selectBegin = 0;
            selectEnd = samples.Length / BlockAlign;
            return 1;
        }

        /// <summary>
        /// Reverses the order of the sample frames from SelectBegin up to SelectEnd. A frame holds
        /// one sample of each channel, and those stay in their order.
        /// </summary>
        public void FxReverse()
        {
            int frame = BlockAlign;
            for (int i = selectBegin, j = selectEnd - 1; i < j; i++, j--)
            {
                for (int b = 0; b < frame; b++)
                {
                    byte keep = samples[i * frame + b];
                    samples[i * frame + b] = samples[j * frame + b];
                    samples[j * frame + b] = keep;
                }
            }
            RaiseProgress();
        }

        /// <summary>
        /// Writes the wave as a RIFF WAVE file with the fmt chunk that was loaded. Returns 1.
        /// </summary>
        public int SaveAs(string sFileName, int lFormat)
        {
            using (var writer = new BinaryWriter(File.Create(sFileName)))
            {
                writer.Write(Encoding.ASCII.GetBytes("RIFF"));
                writer.Write(4 + 8 + format.Length + 8 + samples.Length);
                writer.Write(Encoding.ASCII.GetBytes("WAVEfmt "));
                writer.Write(format.Length);
                writer.Write(format);
                writer.Write(Encoding.ASCII.GetBytes("data"));
                writer.Write(samples.Length);
                writer.Write(samples);
            }
            return 1;
        }

        private void RaiseProgress()
        {
            foreach (var sink in sinks.ToArray())
            {
                sink.Progress(100);
            }
        }

        private static Exception NotSupported()
        {
            return new NotSupportedException("The wave-editing stand-in does not do this.");
        }

        public int BitsPerSample { get { throw NotSupported(); } set { throw NotSupported(); } }
        public int Channels { get { throw NotSupported(); } set { throw NotSupported(); } }
        public int SamplesPerSec { get { throw NotSupported(); } set { throw NotSupported(); } }
        public float PanFactor { get { throw NotSupported(); } set { throw NotSupported(); } }
        public float ZoomFactor { get { throw NotSupported(); } set { throw NotSupported(); } }
        public int WaveLength { get { throw NotSupported(); } set { throw NotSupported(); } }
        public string FileName { get { throw NotSupported(); } set { throw NotSupported(); } }
        public int Format { get { throw NotSupported(); } set { throw NotSupported(); } }
        public uint BackColor { get { throw NotSupported(); } set { throw NotSupported(); } }
        public uint WaveColor { get { throw NotSupported(); } set { throw NotSupported(); } }
        public uint CursorColor { get { throw NotSupported(); } set { throw NotSupported(); } }
        public int Top { get { throw NotSupported(); } set { throw NotSupported(); } }
        public int Left { get { throw NotSupported(); } set { throw NotSupported(); } }
        public int Width { get { throw NotSupported(); } set { throw NotSupported(); } }
        public int Height { get { throw NotSupported(); } set { throw NotSupported(); } }
        public float Zoom { get { throw NotSupported(); } set { throw NotSupported(); } }
        public int CursorPos { get { throw NotSupported(); } set { throw NotSupported(); } }
        public int SelectBegin { get { throw NotSupported(); } set { throw NotSupported(); } }
        public int SelectEnd { get { throw NotSupported(); } set { throw NotSupported(); } }
        public int ViewBegin { get { throw NotSupported(); } set { throw NotSupported(); } }
        public int ViewEnd { get { throw NotSupported(); } set { throw NotSupported(); } }
        public int PlayerStatus { get { throw NotSupported(); } set { throw NotSupported(); } }
        public bool PlayLoop { get { throw NotSupported(); } set { throw NotSupported(); } }
        public float PlayTime { get { throw NotSupported(); } set { throw NotSupported(); } }
        public float RecordTime { get { throw NotSupported(); } set { throw NotSupported(); } }
        public int Close() { throw NotSupported(); }
        public int NewFile(int lChannels, int lSamplesPerSec, int lBitsPerSample) { throw NotSupported(); }
        public int Play() { throw NotSupported(); }
        public int Stop() { throw NotSupported(); }
        public int Pause() { throw NotSupported(); }
        public int Continue() { throw NotSupported(); }
        public int Save() { throw NotSupported(); }
        public int PanLeft() { throw NotSupported(); }
        public int PanRight() { throw NotSupported(); }
        public int Record(float fMaxTime) { throw NotSupported(); }
        public int ZoomIn() { throw NotSupported(); }
        public int ZoomOut() { throw NotSupported(); }
        public void Delete() { throw NotSupported(); }
        public int DeSelect() { throw NotSupported(); }
        public int Cut() { throw NotSupported(); }
        public int Copy() { throw NotSupported(); }
        public int Paste() { throw NotSupported(); }
        public int Undo() { throw NotSupported(); }
        public float SamplesToTime(int lSample) { throw NotSupported(); }
        public int TimeToSample(float fTime) { throw NotSupported(); }
        public void ScrollTo(int lPos) { throw NotSupported(); }
        public void FxAmplify(float fGain) { throw NotSupported(); }
        public void FxFadeIn() { throw NotSupported(); }
        public void FxFadeOut() { throw NotSupported(); }
        public void FxInsertSilence(float fTime) { throw NotSupported(); }
        public void FxInvert() { throw NotSupported(); }
        public void FxLowPassFilter(float fFCut) { throw NotSupported(); }
        public void FxHighPassFilter(float fFCut) { throw NotSupported(); }
        public void FxSilence() { throw NotSupported(); }
        public void FxEcho(float fDelay, float fDecay) { throw NotSupported(); }
        public void FxBandPassFilter(float fFLow, float fFHigh) { throw NotSupported(); }
        public void FxBandStopFilter(float fFLow, float fFHigh) { throw NotSupported(); }
        public int ManualSelect(double selectstart, double SelectEnd) { throw NotSupported(); }
        public void FxBassBoost(float fFrequency, float fGain) { throw NotSupported(); }
        public void FxNoiseRemoval(bool bGetProfile, bool bLevel) { throw NotSupported(); }
        public void AboutBox() { throw NotSupported(); }
    }
}
