using System.Web;


namespace quameVik.Device
{
	/// <summary>
	/// These are public fields with no checks, so any of them can be null.
	/// </summary>
	public class MDMConfig
	{
		// Fields
        public string ConfigurationURL;
        
        public string OrganizationAddress;
        
        public string OrganizationEmail;
        
        public string OrganizationName;
        
        public string OrganizationPhone;
	}
}
