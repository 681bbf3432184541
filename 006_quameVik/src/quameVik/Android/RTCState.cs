/*
 * RTC lifecycle states Init, Starting, Pause and Stop, numbered 0 to 3.
 */
namespace quameVik.Android;

public enum RTCState
{
	Init = 0,
	Starting = 1,
	Pause = 2,
	Stop = 3
}
