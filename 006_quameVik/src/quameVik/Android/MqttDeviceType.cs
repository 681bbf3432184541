/*
 * Explicit device codes in blocks: 1 to 7, 21 to 27, 31 and 32, 51 to 54, 61 to 65, and 91 to 95.
 * Server is -1 and None is 0, so a default value is None.
 */
namespace quameVik.Android;

public enum MqttDeviceType
{
	Server = -1,
	None = 0,
	Android = 1,
	Windows = 2,
	Mac = 3,
	Web = 4,
	IOS = 5,
	Chrome = 6,
	Friend = 7,
	BIZ_Daemon = 21,
	BIZ_IOS = 22,
	BIZ_Windows = 23,
	BIZ_Mac = 24,
	BizNms = 25,
	BIZ_Web = 26,
	Biz_Android = 27,
	MirAndroid = 31,
	MirIOS = 32,
	RS_Common_Android = 51,
	RS_Common_iOS = 52,
	RS_Common_Win = 53,
	RS_Common_Mac = 54,
	CastAndroid = 61,
	CastIOS = 62,
	CastWin = 63,
	CastMac = 64,
	Cast_Web = 65,
	RS_Man_Android = 91,
	RS_Man_iOS = 92,
	RS_Man_Win = 93,
	RS_Man_Mac = 94,
	RS_No_Man_Android = 95
}
