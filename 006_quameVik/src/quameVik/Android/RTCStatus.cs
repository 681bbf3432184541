/*
 * Connection outcome: none, first connected, user close, or error.
 */
namespace quameVik.Android;

public enum RTCStatus
{
	None = 0,
	FirstConnected = 1,
	UserClose = 2,
	Error = 3
}
