/*
 * Add-on status runs from NotInstalled 0 to Ready 3; None is -1, not the default 0.
 */
namespace quameVik.Android;

public enum skAddonStatus
{
	None = -1,
	NotInstalled = 0,
	NeedsUpgrade = 1,
	NoPermission = 2,
	Ready = 3
}
