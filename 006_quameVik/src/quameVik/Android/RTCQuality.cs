/*
 * Quality presets 0 to 4, with Default as 0.
 */
namespace quameVik.Android;

public enum RTCQuality
{
	Default = 0,
	BestQuality = 1,
	Auto = 2,
	BestSpeed = 3,
	UXGA = 4
}
