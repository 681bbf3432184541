/*
 * Reset actions Clear, Get, Set and AutoResetEvent, numbered 0 to 3.
 */
namespace quameVik.Android;

public enum ResetType
{
	Clear = 0,
	Get = 1,
	Set = 2,
	AutoResetEvent = 3
}
