/*
 * LiveOperate_START (0) and LiveOperate_END (10) bracket operations 1 to 9, grouped in threes for
 * live, video and audio.
 */
namespace quameVik.Android;

public enum RTCControlOperate
{
	LiveOperate_START = 0,
	Live_Starting = 1,
	Live_Pause = 2,
	Live_Stop = 3,
	Video_Starting = 4,
	Video_Pause = 5,
	Video_Stop = 6,
	Audio_Starting = 7,
	Audio_Pause = 8,
	Audio_Stop = 9,
	LiveOperate_END = 10
}
