/*
 * Which media a control applies to: all, video, or audio.
 */
namespace quameVik.Android;

public enum RTCControlType
{
	All = 0,
	Video = 1,
	Audio = 2
}
