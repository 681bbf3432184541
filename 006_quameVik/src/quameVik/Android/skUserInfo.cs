/*
 * Account profile data: id, nickname, avatar, mail, isvip and isfreeVip ints, feature type and
 * token.
 */
namespace quameVik.Android
{
	public class skUserInfo
	{
		public string account_id;

		public string nickname;

		public string avatar;

		public string mail;

		public int isvip;

		public int isfreeVip;

		public skFeatureType feature_type;

		public string token;
	}
}
