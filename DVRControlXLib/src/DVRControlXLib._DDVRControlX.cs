/*
 * Declares the dispatch-only interface of the DVR control. Every call is late bound: the runtime
 * passes the member's DispId and arguments to IDispatch::Invoke on the COM object instead of using
 * a vtable slot. DVRControlXClass implements this interface with identical names, signatures and
 * DispIds, and the two lists must stay in step. Strings cross as BSTRs, and the numeric types here
 * fix the sizes that arguments are converted to before dispatch.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace DVRControlXLib
{
	/// <summary>
	/// The Guid is the identifier of the dispinterface. Because it is declared
	/// InterfaceIsIDispatch, the order of members does not matter, but each DispId does.
	/// </summary>
	[ComImport, Guid("31A69E87-815A-4BCC-95DE-CF5C6263EBFE"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface _DDVRControlX
	{
		/// <summary>
		/// The standard about box dispatch id, the same one the class member uses.
		/// </summary>
		[DispId(-552)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void AboutBox();

		/// <summary>
		/// Invoke receives the seven arguments by position, so reordering parameters here would
		/// send values into the wrong slots of the COM method.
		/// </summary>
		[DispId(1)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		short SetupDevice([MarshalAs(UnmanagedType.BStr)] string strDVRIP, int lDVRPort, [MarshalAs(UnmanagedType.BStr)] string sUsername, [MarshalAs(UnmanagedType.BStr)] string sPass, int lChannel, byte streamType, [MarshalAs(UnmanagedType.BStr)] string vendor);

		[DispId(2)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool StartLivePlay();

		[DispId(3)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool StopLivePlay();

		/// <summary>
		/// Times here go out as 64-bit unsigned values, whereas the time getters below return
		/// 32-bit unsigned ones; this interface does no conversion between them.
		/// </summary>
		[DispId(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool PlaybackByTime(ulong startTime, ulong stopTime);

		[DispId(5)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool Logout();

		[DispId(6)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool StartZeroLivePlay();

		[DispId(7)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool PlaybackStop();

		[DispId(8)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool PlaybackPause();

		[DispId(9)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool PlaybackResume();

		[DispId(10)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool PlaybackForward();

		[DispId(11)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool PlaybackBackwards();

		[DispId(12)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool PlaybackSpeedUp();

		[DispId(13)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool PlaybackSpeedDown();

		/// <summary>
		/// Marking the result as a BSTR makes the runtime free the native string after copying it
		/// into a managed string.
		/// </summary>
		[DispId(14)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string StartRecord([MarshalAs(UnmanagedType.BStr)] string basePath);

		[DispId(15)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool StopRecord();

		[DispId(16)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string DownloadByTime(ulong startTime, ulong stopTime, [MarshalAs(UnmanagedType.BStr)] string basePath);

		[DispId(17)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool StopDownload();

		/// <summary>
		/// The short result is returned as is; no range is declared here.
		/// </summary>
		[DispId(18)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		short GetDownloadProgress();

		[DispId(19)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		uint GetDeviceTime();

		[DispId(20)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool OpenSound();

		[DispId(21)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool CloseSound();

		[DispId(22)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool PTZCtrlStart(short ptzCmd, short speed);

		[DispId(23)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool PTZCtrlStop(short ptzCmd, short speed);

		[DispId(24)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool PTZCtrlGotoPreset(short preset);

		[DispId(25)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool PTZCtrlSetPreset(short preset);

		[DispId(26)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool StartTalk();

		[DispId(27)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool StopTalk();

		[DispId(28)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int GetNumChannels();

		/// <summary>
		/// lChannel is 32-bit and streamType 8-bit, matching the types SetupDevice uses for the
		/// same pair.
		/// </summary>
		[DispId(29)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool SelectChannel(int lChannel, byte streamType);

		[DispId(30)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string GetDeviceVendor();

		[DispId(31)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		uint GetPlaybackTime();

		[DispId(32)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		uint GetLatestPlaybackTimeAvailable();

		[DispId(33)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool SupportsZeroChannel();

		/// <summary>
		/// The highest DispId is 34; a new member needs an unused id declared both here and in
		/// DVRControlXClass.
		/// </summary>
		[DispId(34)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool SupportsExtraStreamRecording();
	}
}
