/*
 * Plain data holder pairing a company id with its name.
 */
namespace quameVik.Android
{
	public class skCompanyInfo
	{
		public string id;

		public string name;
	}
}
