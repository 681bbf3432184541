/*
 * Connect answers; Refuse is 0, so a zero default means refusal, and None is -1.
 */
namespace quameVik.Android;

public enum skConnectCode
{
	None = -1,
	Refuse = 0,
	Accept = 1,
	Occupied = 2,
	Timeout = 3,
	LocalOnly = 4,
	MaxConcurrent = 5
}
