/*
 * Capture target: one screen, the full screen, or one window, numbered 0 to 2.
 */
namespace quameVik.Android;

public enum RTCCaptureType
{
	SingleScreen,
	FullScreen,
	SingleWindow
}
