/*
 * TURN server credentials with a list of URIs and a ttl.
 */
using System.Collections.Generic;

namespace quameVik.Android
{
	public class skTurnInfo
	{
		public string username;

		public string password;

		public List<string> uris;

		public long ttl;
	}
}
