/*
 * ICE connection states 0 to 6; IceMax, 7, is one past the last state.
 */
namespace quameVik.Android;

public enum RTCIceState
{
	IceNew = 0,
	IceChecking = 1,
	IceConnected = 2,
	IceCompleted = 3,
	IceFailed = 4,
	IceDisconnected = 5,
	IceClosed = 6,
	IceMax = 7
}
