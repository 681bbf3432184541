/*
 * Data channel direction; SendAndReceive, 3, equals OnlySend 1 plus OnlyReceive 2.
 */
namespace quameVik.Android;

public enum RTCDataChannelMode
{
	NotOpen = 0,
	OnlySend = 1,
	OnlyReceive = 2,
	SendAndReceive = 3
}
