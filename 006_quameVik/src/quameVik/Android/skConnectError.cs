/*
 * Connect error reasons 0 to 6; None is -1, so a zero default means AddonNotDownload.
 */
namespace quameVik.Android;

public enum skConnectError
{
	None = -1,
	AddonNotDownload = 0,
	AddonNotOpen = 1,
	NoScreenPermission = 2,
	ScreenLocked = 3,
	ForbidExternalAccess = 4,
	AddonVersionTooLow = 5,
	NoOverlayPermision = 6
}
