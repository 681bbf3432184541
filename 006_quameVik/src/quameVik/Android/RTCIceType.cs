/*
 * ICE server kind: Stun is 0 and Turn is 1.
 */
namespace quameVik.Android;

public enum RTCIceType
{
	Stun = 0,
	Turn = 1
}
