/*
 * Operations on the RTC interface, 0 to 7, from setting options to data channel state.
 */
namespace quameVik.Android;

public enum RTCInterfaceType
{
	SetOptions = 0,
	ChangeState = 1,
	GetScreenInfo = 2,
	GetRtcState = 3,
	SetRtcState = 4,
	SetMouseState = 5,
	SetCameraState = 6,
	SetDataChannelState = 7
}
