/*
 * Declares two enums: four locale codes, and program identifiers with explicit integer values.
 */
using System.Security.Cryptography;
using System.Windows.Forms;

namespace quameVik.CoreFoundation
{
	public enum LanguageType
	{
		zh_CN,
		en_US,
		vi_VN,
		th_TH
	}

	public enum RunType
	{
		/// <summary>
		/// Values are set explicitly, so member order does not change them; each number from 100 to
		/// 120 is used exactly once.
		/// </summary>
		Welmero = 100,
		iClover = 101,
		Dongbo = 104,
		JBHelper = 103,
		ZJHelper = 105,
		AirDroid = 106,
		AAHelper = 107,
		WeixinEmoticon = 109,
		KKHelper = 108,
		GarroVik = 102,
		SelteTra = 110,
		// Programs of the live-update forms (part 003).
		Aurora = 111,
		QuamevikHelper = 112,
		Smart = 113,
		Rollback20 = 114,
		wxbeichuan = 115,
		Panda = 116,
		iPodBackup = 117,
		iTongzs = 118,
		Recovery = 119,
		racebowl = 120
	}

}
