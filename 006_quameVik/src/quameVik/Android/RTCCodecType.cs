/*
 * Video codec choice; Default is 0, followed by H264, VP8 and VP9.
 */
namespace quameVik.Android;

public enum RTCCodecType
{
	Default = 0,
	H264 = 1,
	VP8 = 2,
	VP9 = 3
}
