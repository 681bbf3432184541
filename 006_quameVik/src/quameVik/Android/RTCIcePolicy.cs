/*
 * ICE candidate policies 0 to 3; RelayFirst is 0, the default.
 */
namespace quameVik.Android;

public enum RTCIcePolicy
{
	RelayFirst = 0,
	All = 1,
	RelayOnly = 2,
	RelayNone = 3
}
