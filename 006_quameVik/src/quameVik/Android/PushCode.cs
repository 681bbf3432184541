/*
 * Push result codes; only Success is 0, and the codes from 65536 up need more than 16 bits.
 */
namespace quameVik.Android;

public enum PushCode
{
	Success = 0,
	ParaError = 65534,
	ServiceError = 65535,
	PubKeyFailed = 65536,
	SessionExpire = 65538,
	SesionError = 65539
}
