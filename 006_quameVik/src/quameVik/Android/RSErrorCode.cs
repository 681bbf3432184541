/*
 * Gapless codes 0 to 66 for connection, RTC, broadcast, VoIP, microphone, speaker, add-on, safe
 * mode and IME outcomes, with None as 0.
 */
namespace quameVik.Android;

public enum RSErrorCode
{
	None = 0,
	HeartBeatError = 1,
	/// <summary>
	/// ConnectRefuse to ConnectMaxConcurrent follow skConnectCode's order without Accept, but the
	/// numbers differ (Refuse 0 there is 2 here), so a direct cast would not line up.
	/// </summary>
	ConnectRefuse = 2,
	ConnectOccupied = 3,
	ConnectTimeout = 4,
	ConnectLocalOnly = 5,
	ConnectMaxConcurrent = 6,
	/// <summary>
	/// Values 7 to 13 equal skConnectError plus 7; for example, ScreenLocked 3 becomes
	/// ConnectScreenLocked 10.
	/// </summary>
	ConnectAddonNotDownload = 7,
	ConnectAddonNotOpen = 8,
	ConnectNoScreenPermission = 9,
	ConnectScreenLocked = 10,
	ConnectForbidExternalAccess = 11,
	ConnectAddonVersionTooLow = 12,
	ConnectNoOverlayPermision = 13,
	RtcStatusFailure = 14,
	RtcStatusCancel = 15,
	/// <summary>
	/// Values 16 to 26 equal skBroadcastStatus plus 16; for example, Pause 2 becomes 18.
	/// ReceivedFirstFrame (100) and Logout (200) land on 27 and 28 instead.
	/// </summary>
	BroadcastClose = 16,
	BroadcastOpen = 17,
	BroadcastPause = 18,
	BroadcastResume = 19,
	BroadcastNoData = 20,
	BroadcastEnterBackground = 21,
	BroadcastEnterForeground = 22,
	BroadcastARTouchReady = 23,
	BroadcastARTouchTooClose = 24,
	BroadcastARTouchHitTestFailed = 25,
	BroadcastARPrivacyRefused = 26,
	BroadcastReceivedFirstFrame = 27,
	BroadcastLogout = 28,
	VoIPCall = 29,
	VoIPCancel = 30,
	VoIPAccept = 31,
	VoIPRefuse = 32,
	VoIPFinish = 33,
	VoIPTimedout = 34,
	VoIPPermissionDenied = 35,
	MicrophoneUnsupport = 36,
	MicrophoneHardwareNotExists = 37,
	MicrophonePermissionDenied = 38,
	MicrophoneOpenFailed = 39,
	MicrophoneOpenSuccess = 40,
	SpeakerOpenFailed = 41,
	SpeakerOpenSuccess = 42,
	/// <summary>
	/// Values 43 to 46 equal skAddonStatus plus 43; for example, Ready 3 becomes AddonReady 46.
	/// </summary>
	AddonNotInstalled = 43,
	AddonNeedsUpgrad = 44,
	AddonNoPermission = 45,
	AddonReady = 46,
	/// <summary>
	/// The SafeModeSet and ImeSwitch runs repeat skAddonFeatureResult's order, Exception through
	/// Success, but not its numbers.
	/// </summary>
	SafeModeSetException = 47,
	SafeModeSetNoAccessibliityPermission = 48,
	SafeModeSetNeedsUpgrad = 49,
	SafeModeSetNotInstalle = 50,
	SafeModeSetFailed = 51,
	SafeModeSetSuccess = 52,
	SafeModeStatusOpen = 53,
	SafeModeStatusSystemRestriction = 54,
	SafeModeStatusAccessibliityLost = 55,
	SafeModeStatusClose = 56,
	SafeModeStatusAddonHasUninstalled = 57,
	ImeSwitchException = 58,
	ImeSwitchNoAccessibliityPermission = 59,
	ImeSwitchNeedsUpgrad = 60,
	ImeSwitchNotInstalle = 61,
	ImeSwitchFailed = 62,
	ImeSwitchSuccess = 63,
	ImeStatusOpen = 64,
	ImeStatusClose = 65,
	PushLogout = 66
}
