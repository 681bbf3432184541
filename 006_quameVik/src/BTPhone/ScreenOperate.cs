/*
 * Operations on a screen session's local video, audio and microphone, plus close and switch,
 * numbered 0 to 7 in declared order.
 */
namespace BTPhone;

public enum ScreenOperate
{
	ResumeVideoLocal,
	PauseVideoLocal,
	ScreenClose,
	ResumeAudio,
	PauseAudio,
	ResumeMicrophone,
	PauseMicrophone,
	ScreenSwitch
}
