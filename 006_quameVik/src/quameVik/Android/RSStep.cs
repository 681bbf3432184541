/*
 * RS steps: SocketOpen is 0 and SetConfig is 1.
 */
namespace quameVik.Android;

public enum RSStep
{
	SocketOpen = 0,
	SetConfig = 1
}
