/*
 * Steps 1 to 4 cover MQTT signalling, 5 to 14 RTC calls from Init to Stop, and 15 to 21 state and
 * stats reports, with None as 0.
 */
namespace quameVik.Android;

public enum RTCStep
{
	None = 0,
	Mqtt = 1,
	MqttRegister = 2,
	MqttWaitingSdp = 3,
	MqttWaitingICE = 4,
	Init = 5,
	SetMediaCallback = 6,
	SetOptions = 7,
	Start = 8,
	GetLocalSdp = 9,
	GetLocalIce = 10,
	SetRemoteSdp = 11,
	SetRemoteAnswer = 12,
	SetRemoteIce = 13,
	Stop = 14,
	IceState = 15,
	MicrophoneState = 16,
	AudioState = 17,
	VideoState = 18,
	VideoStateLocal = 19,
	SetResolution = 20,
	RtcStats = 21
}
