/*
 * Exposes an external DVR control object to managed code as a creatable class in which every
 * method is an extern call into the COM object, so the class keeps no state of its own.
 * SetupDevice is the only member that receives an address, port, credentials, channel, stream type
 * and vendor. The other members take no device identity and act on whatever the COM object itself
 * holds. Each method carries the same DispId as its counterpart in _DDVRControlX, and that id is
 * how a call is matched to the control's member.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace DVRControlXLib
{
	/// <summary>
	/// The Guid is the class identifier the runtime uses to create the COM object when this class
	/// is constructed with new. ComSourceInterfaces takes a null-separated list of event interface
	/// names, which is why the string ends in two null characters.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None), Guid("1058F3B1-159A-49E9-8C27-0C6A17629D57"), ComSourceInterfaces("DVRControlXLib._DDVRControlXEvents\0\0"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ComImport]
	public class DVRControlXClass : _DDVRControlX, DVRControlX, _DDVRControlXEvents_Event
	{
		/// <summary>
		/// -552 is the standard OLE dispatch id reserved for showing a control's about box, not a
		/// numbered member of this control.
		/// </summary>
		[DispId(-552)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern void AboutBox();

		/// <summary>
		/// The four string arguments are marshalled as BSTRs. The short result is passed back
		/// unchanged, and its values are defined by the COM object, not here.
		/// </summary>
		[DispId(1)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern short SetupDevice([MarshalAs(UnmanagedType.BStr)] string strDVRIP, int lDVRPort, [MarshalAs(UnmanagedType.BStr)] string sUsername, [MarshalAs(UnmanagedType.BStr)] string sPass, int lChannel, byte streamType, [MarshalAs(UnmanagedType.BStr)] string vendor);

		[DispId(2)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern bool StartLivePlay();

		[DispId(3)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern bool StopLivePlay();

		/// <summary>
		/// Both times are 64-bit unsigned values handed straight to the COM object, with no unit or
		/// ordering check on the managed side.
		/// </summary>
		[DispId(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern bool PlaybackByTime(ulong startTime, ulong stopTime);

		[DispId(5)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern bool Logout();

		[DispId(6)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern bool StartZeroLivePlay();

		[DispId(7)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern bool PlaybackStop();

		[DispId(8)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern bool PlaybackPause();

		[DispId(9)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern bool PlaybackResume();

		[DispId(10)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern bool PlaybackForward();

		[DispId(11)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern bool PlaybackBackwards();

		[DispId(12)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern bool PlaybackSpeedUp();

		[DispId(13)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern bool PlaybackSpeedDown();

		/// <summary>
		/// The returned BSTR is converted to a managed string, and a null BSTR comes back as null,
		/// so callers should allow for both.
		/// </summary>
		[DispId(14)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string StartRecord([MarshalAs(UnmanagedType.BStr)] string basePath);

		[DispId(15)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern bool StopRecord();

		/// <summary>
		/// Takes the same 64-bit time pair as PlaybackByTime plus a base path, and like StartRecord
		/// returns a BSTR marshalled into a managed string.
		/// </summary>
		[DispId(16)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string DownloadByTime(ulong startTime, ulong stopTime, [MarshalAs(UnmanagedType.BStr)] string basePath);

		[DispId(17)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern bool StopDownload();

		/// <summary>
		/// Returns a 16-bit value chosen by the COM object; no range is enforced in managed code.
		/// </summary>
		[DispId(18)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern short GetDownloadProgress();

		[DispId(19)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern uint GetDeviceTime();

		[DispId(20)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern bool OpenSound();

		[DispId(21)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern bool CloseSound();

		/// <summary>
		/// ptzCmd and speed are passed as 16-bit values with no managed validation, so the accepted
		/// codes are whatever the COM object accepts; PTZCtrlStop takes the same pair.
		/// </summary>
		[DispId(22)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern bool PTZCtrlStart(short ptzCmd, short speed);

		[DispId(23)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern bool PTZCtrlStop(short ptzCmd, short speed);

		[DispId(24)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern bool PTZCtrlGotoPreset(short preset);

		[DispId(25)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern bool PTZCtrlSetPreset(short preset);

		[DispId(26)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern bool StartTalk();

		[DispId(27)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern bool StopTalk();

		[DispId(28)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern int GetNumChannels();

		/// <summary>
		/// Takes the same channel and stream type as SetupDevice, as an int and a byte.
		/// </summary>
		[DispId(29)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern bool SelectChannel(int lChannel, byte streamType);

		[DispId(30)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string GetDeviceVendor();

		[DispId(31)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern uint GetPlaybackTime();

		[DispId(32)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern uint GetLatestPlaybackTimeAvailable();

		/// <summary>
		/// These two queries return booleans from the COM object; nothing in this class consults
		/// them before StartZeroLivePlay or the recording calls run.
		/// </summary>
		[DispId(33)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern bool SupportsZeroChannel();

		[DispId(34)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern bool SupportsExtraStreamRecording();
	}
}
