namespace quameVik.Android;

/// <summary>
/// Numbering starts at 1, so a zero-initialised RTCMode matches no member.
/// </summary>
public enum RTCMode
{
	Camera = 1,
	ScreenShare = 2,
	ScreenViewer = 3,
	ScreenViewerShare = 4,
	End = 5
}
