/*
 * Plain data holders for a user: token strings, environment, free-text information, and lists of
 * that user's series and templates.
 */
using System.Collections.Generic;

namespace GarreTec.Solrilin
{
	public class cUser
	{
		public string userName { get; set; }
		public string accessToken { get; set; }
		public string refreshToken { get; set; }
		public List<cSeries> series { get; set; }
		public List<cTemplates> templates { get; set; }
		public List<string> information { get; set; }
		public string environment { get; set; }
	}

	public class cSeries
	{
		public string name { get; set; }
		public string strongId { get; set; }
	}

	public class cTemplates
	{
		public string name { get; set; }
		public string description { get; set; }
		/// <summary>
		/// Kept as a string and never parsed into a date here.
		/// </summary>
		public string created { get; set; }
	}
}
