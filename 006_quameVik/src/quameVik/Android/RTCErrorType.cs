/*
 * Codes 1 to 19 name the RTC stage that failed or timed out, from init through SDP and ICE
 * exchange to subscribe and register, with None as 0.
 */
namespace quameVik.Android;

public enum RTCErrorType
{
	None = 0,
	InitError = 1,
	SetMediaCallbackError = 2,
	SetVideoOptionsError = 3,
	StartError = 4,
	GetLocalSdpError = 5,
	GetLocalSdpTimeout = 6,
	SetRemoteSdpError = 7,
	GetOfferSdpTimeout = 8,
	GetAnswerSdpTimeout = 9,
	GetLocalIceError = 10,
	GetLocalIceTimeout = 11,
	GetRemoteIceTimeout = 12,
	SetRemoteIceError = 13,
	SubscribeError = 14,
	SubscribeErrorBroadcast = 15,
	SubscribeErrorRegister = 16,
	SubscribeErrorToClient = 17,
	RegisterTimeout = 18,
	RegisterError = 19
}
