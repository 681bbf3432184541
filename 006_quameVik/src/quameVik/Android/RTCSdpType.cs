/*
 * SDP role: offer is 0 and answer is 1.
 */
namespace quameVik.Android;

public enum RTCSdpType
{
	OfferSdp = 0,
	AnswerSdp = 1
}
