/*
 * Open or close request, with None as 0, the default.
 */
namespace quameVik.Android;

public enum RTCOpenWay
{
	None = 0,
	Open = 1,
	Close = 2
}
