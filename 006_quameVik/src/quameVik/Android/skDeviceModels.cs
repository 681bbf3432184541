namespace quameVik.Android
{
	// Types of the phone model (skDevice, skUserInfo, MyApp, MyTouch) that no file of the first
	// commit declares: only the members their callers name.

	public enum skDeviceType
	{
		CastWin,
		CastMac,
		Win,
		Windows
	}

	public enum skModeType
	{
		Biz_PC
	}

	public enum skTouchType : byte
	{
	}

	public enum AirAccountType
	{
		Account,
		Wechat,
		Qq
	}

	public enum AirTransferFrom
	{
	}

	public enum skFeatureType
	{
	}

	public enum skRtcStatus
	{
	}

	public enum skVoIPStatus
	{
	}

	public enum skMicrophoneStatus
	{
	}

	public enum skSpeakerStatus
	{
	}

	public enum skSafeModeStatus
	{
	}

	public enum skImeStatus
	{
	}

	public class skPingInfo
	{
	}

	public class skForwardUrl
	{
	}

	/// <summary>
	/// The app and user info that MyApp keeps for this computer.
	/// </summary>
	public class AppUserInfo
	{
	}
}
