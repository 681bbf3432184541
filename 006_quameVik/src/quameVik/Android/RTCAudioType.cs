/*
 * Audio source choice: microphone, system sound, or both.
 */
namespace quameVik.Android;

public enum RTCAudioType
{
	Microphone = 0,
	SystemSound = 1,
	Both = 2
}
