namespace quameVik.Android;

/// <summary>
/// Unknow is 0, so a zero-initialised RTCMode is Unknow; the modes start at 1.
/// </summary>
public enum RTCMode
{
	Unknow = 0,
	Camera = 1,
	ScreenShare = 2,
	ScreenViewer = 3,
	ScreenViewerShare = 4,
	End = 5
}
