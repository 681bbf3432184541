/*
 * Feature results: Success is 1 and Failed 0, with negatives for errors from -3 down to None at
 * -100.
 */
namespace quameVik.Android;

public enum skAddonFeatureResult
{
	None = -100,
	Exception = -99,
	NoAccessibliityPermission = -5,
	NeedsUpgrade = -4,
	NotInstalled = -3,
	Failed = 0,
	Success = 1
}
