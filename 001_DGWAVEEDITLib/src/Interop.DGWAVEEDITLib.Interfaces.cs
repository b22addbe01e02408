/*
 * Declares the managed view of a COM wave-editor control. _DDGWaveEdit carries its properties and
 * commands, and _DDGWaveEditEvents carries the callbacks the control raises. DGWaveEdit joins
 * both, so one reference can drive the control and subscribe to its events. The delegates at the
 * end give each event a .NET signature. Every member is reached late-bound through IDispatch by
 * its DispId, so a wrong DispId reaches a different member even when the name and signature look
 * right.
 */
namespace DGWAVEEDITLib
{
  using System;
  using System.Runtime.InteropServices;

  /// <summary>
  /// The control calls these four methods on a subscriber's sink by DispId 1–4, and each delegate
  /// at the end of the file mirrors one of these signatures.
  /// </summary>
  [ComImport]
  [Guid("AABC40F4-AC81-4B00-AC49-9A5F937273D4")]
  [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
  [TypeLibType(TypeLibTypeFlags.FDispatchable)]
  public interface _DDGWaveEditEvents
  {
    /// <summary>
    /// Passes the sample position as an int, the same unit that TimeToSample returns and
    /// SamplesToTime accepts.
    /// </summary>
    [PreserveSig]
    [DispId(1)]
    void ChangeMouse(int lSample);
    [PreserveSig]
    [DispId(2)]
    void ChangePlayer();
    [PreserveSig]
    [DispId(3)]
    void ChangeView();
    /// <summary>
    /// The only event with data besides ChangeMouse, and the only one with a float.
    /// </summary>
    [PreserveSig]
    [DispId(4)]
    void Progress(float fPercent);
  }

  /// <summary>
  /// Shares its GUID with DGWaveEdit below, so both describe the same dispatch interface. FHidden
  /// keeps it out of type-library browsers.
  /// </summary>
  [ComImport]
  [Guid("91816B5F-4A5B-45DF-B0B1-F12D8A41A07C")]
  [TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FHidden)]
  [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
  public interface _DDGWaveEdit
  {
    [DispId(1)]
    string Key { get; set; }
    [DispId(2)]
    int BitsPerSample { get; set; }
    [DispId(3)]
    int Channels { get; set; }
    [DispId(4)]
    int SamplesPerSec { get; set; }
    [DispId(5)]
    float PanFactor { get; set; }
    [DispId(6)]
    float ZoomFactor { get; set; }
    [DispId(7)]
    int WaveLength { get; set; }
    [DispId(8)]
    string FileName { get; set; }
    [DispId(9)]
    int Format { get; set; }
    /// <summary>
    /// OLE_COLOR values travel as uint. A plain RGB color packs as 0x00BBGGRR, so pure red is
    /// 0x000000FF. ColorTranslator.ToOle and FromOle convert to and from System.Drawing.Color.
    /// </summary>
    [DispId(10)]
    [ComAliasName("stdole.OLE_COLOR")]
    uint BackColor { get; set; }
    [DispId(11)]
    [ComAliasName("stdole.OLE_COLOR")]
    uint WaveColor { get; set; }
    [DispId(12)]
    [ComAliasName("stdole.OLE_COLOR")]
    uint CursorColor { get; set; }
    /// <summary>
    /// Top, Left, Width and Height are int properties on the dispatch interface, set by DispId like
    /// any other property.
    /// </summary>
    [DispId(13)]
    int Top { get; set; }
    [DispId(14)]
    int Left { get; set; }
    [DispId(15)]
    int Width { get; set; }
    [DispId(16)]
    int Height { get; set; }
    [DispId(17)]
    float Zoom { get; set; }
    [DispId(18)]
    int CursorPos { get; set; }
    [DispId(19)]
    int SelectBegin { get; set; }
    [DispId(20)]
    int SelectEnd { get; set; }
    [DispId(21)]
    int ViewBegin { get; set; }
    [DispId(22)]
    int ViewEnd { get; set; }
    /// <summary>
    /// PlayerStatus is a bare int. The controls below that change it (Play, Stop, Pause, Continue,
    /// Record) return their own int results.
    /// </summary>
    [DispId(23)]
    int PlayerStatus { get; set; }
    [DispId(24)]
    bool PlayLoop { get; set; }
    [DispId(25)]
    float PlayTime { get; set; }
    [DispId(26)]
    float RecordTime { get; set; }
    /// <summary>
    /// Under PreserveSig the int result comes back to the caller unchanged rather than being turned
    /// into an exception, so callers must inspect it themselves.
    /// </summary>
    [PreserveSig]
    [DispId(27)]
    int Close();
    /// <summary>
    /// The file name is marshaled as a BSTR. lFormat is a plain int, the same type as the Format
    /// property.
    /// </summary>
    [PreserveSig]
    [DispId(28)]
    int Load([MarshalAs(UnmanagedType.BStr)] string sFileName, int lFormat);
    [PreserveSig]
    [DispId(29)]
    int NewFile(int lChannels, int lSamplesPerSec, int lBitsPerSample);
    [PreserveSig]
    [DispId(30)]
    int Play();
    [PreserveSig]
    [DispId(31)]
    int Stop();
    [PreserveSig]
    [DispId(32)]
    int Pause();
    [PreserveSig]
    [DispId(33)]
    int Continue();
    [PreserveSig]
    [DispId(34)]
    int Save();
    [PreserveSig]
    [DispId(35)]
    int SaveAs([MarshalAs(UnmanagedType.BStr)] string sFileName, int lFormat);
    [PreserveSig]
    [DispId(36)]
    int PanLeft();
    [PreserveSig]
    [DispId(37)]
    int PanRight();
    [PreserveSig]
    [DispId(38)]
    int Record(float fMaxTime);
    [PreserveSig]
    [DispId(39)]
    int ZoomIn();
    [PreserveSig]
    [DispId(40)]
    int ZoomOut();
    /// <summary>
    /// Unlike Cut, Copy and Paste, Delete returns nothing, so there is no result to check.
    /// </summary>
    [PreserveSig]
    [DispId(41)]
    void Delete();
    [PreserveSig]
    [DispId(42)]
    int DeSelect();
    [PreserveSig]
    [DispId(43)]
    int Cut();
    [PreserveSig]
    [DispId(44)]
    int Copy();
    [PreserveSig]
    [DispId(45)]
    int Paste();
    [PreserveSig]
    [DispId(46)]
    int Undo();
    /// <summary>
    /// Converts a sample index to float time; TimeToSample goes the other way.
    /// </summary>
    [PreserveSig]
    [DispId(47)]
    float SamplesToTime(int lSample);
    [PreserveSig]
    [DispId(48)]
    int TimeToSample(float fTime);
    [PreserveSig]
    [DispId(49)]
    int SelectAll();
    [PreserveSig]
    [DispId(50)]
    void ScrollTo(int lPos);
    [PreserveSig]
    [DispId(51)]
    void FxAmplify(float fGain);
    [PreserveSig]
    [DispId(52)]
    void FxFadeIn();
    [PreserveSig]
    [DispId(53)]
    void FxFadeOut();
    [PreserveSig]
    [DispId(54)]
    void FxInsertSilence(float fTime);
    [PreserveSig]
    [DispId(55)]
    void FxInvert();
    [PreserveSig]
    [DispId(56)]
    void FxLowPassFilter(float fFCut);
    [PreserveSig]
    [DispId(57)]
    void FxHighPassFilter(float fFCut);
    [PreserveSig]
    [DispId(58)]
    void FxSilence();
    [PreserveSig]
    [DispId(59)]
    void FxEcho(float fDelay, float fDecay);
    [PreserveSig]
    [DispId(60)]
    void FxReverse();
    [PreserveSig]
    [DispId(61)]
    void FxBandPassFilter(float fFLow, float fFHigh);
    [PreserveSig]
    [DispId(62)]
    void FxBandStopFilter(float fFLow, float fFHigh);
    /// <summary>
    /// Takes doubles for both bounds, while the SelectBegin and SelectEnd properties are ints.
    /// </summary>
    [PreserveSig]
    [DispId(63)]
    int ManualSelect(double selectstart, double SelectEnd);
    [PreserveSig]
    [DispId(64)]
    void FxBassBoost(float fFrequency, float fGain);
    [PreserveSig]
    [DispId(65)]
    void FxNoiseRemoval(bool bGetProfile, bool bLevel);
    /// <summary>
    /// -552 is the standard DISPID_ABOUTBOX that ActiveX controls use for their about dialog.
    /// </summary>
    [PreserveSig]
    [DispId(-552)]
    void AboutBox();
  }

  /// <summary>
  /// The coclass interface: the control's default interface together with its events.
  /// </summary>
  [ComImport]
  [Guid("91816B5F-4A5B-45DF-B0B1-F12D8A41A07C")]
  [CoClass(typeof(DGWaveEditClass))]
  public interface DGWaveEdit : _DDGWaveEdit, _DDGWaveEditEvents_Event
  {
  }

  /// <summary>
  /// The event accessors of _DDGWaveEditEvents, one add and one remove per event.
  /// </summary>
  [ComVisible(false)]
  [TypeLibType(TypeLibTypeFlags.FHidden)]
  public interface _DDGWaveEditEvents_Event
  {
    /// <summary>
    /// Each add_/remove_ pair takes the delegate type for one event declared below.
    /// </summary>
    void add_ChangeMouse(_DDGWaveEditEvents_ChangeMouseEventHandler eventSink);
    void remove_ChangeMouse(_DDGWaveEditEvents_ChangeMouseEventHandler eventSink);
    void add_ChangePlayer(_DDGWaveEditEvents_ChangePlayerEventHandler eventSink);
    void remove_ChangePlayer(_DDGWaveEditEvents_ChangePlayerEventHandler eventSink);
    void add_ChangeView(_DDGWaveEditEvents_ChangeViewEventHandler eventSink);
    void remove_ChangeView(_DDGWaveEditEvents_ChangeViewEventHandler eventSink);
    void add_Progress(_DDGWaveEditEvents_ProgressEventHandler eventSink);
    void remove_Progress(_DDGWaveEditEvents_ProgressEventHandler eventSink);
  }

  /// <summary>
  /// Each delegate matches one event method's parameters: int lSample here, none for ChangePlayer
  /// and ChangeView, float fPercent for Progress. ComVisible(false) keeps them out of COM exports.
  /// </summary>
  [ComVisible(false)]
  public delegate void _DDGWaveEditEvents_ChangeMouseEventHandler(int lSample);

  [ComVisible(false)]
  public delegate void _DDGWaveEditEvents_ChangePlayerEventHandler();

  [ComVisible(false)]
  public delegate void _DDGWaveEditEvents_ChangeViewEventHandler();

  [ComVisible(false)]
  public delegate void _DDGWaveEditEvents_ProgressEventHandler(float fPercent);
}
