/*
 * Feature codes are not declared in value order, and RS and BizRS share 0 with None, so a stored 0
 * cannot tell the three apart.
 */
namespace quameVik.Android;

public enum MqttFeatureType
{
	None = 0,
	RemoteControl = 24,
	Camera = 25,
	VirtualDisplay = 26,
	OneWayListening = 40,
	Cast = 1,
	AirPlay = 2,
	USB = 3,
	RS = 0,
	BizRS = 0
}
