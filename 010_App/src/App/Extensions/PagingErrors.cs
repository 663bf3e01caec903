// ReSharper disable once CheckNamespace
namespace App.Extensions
{
	/// <summary>
	/// Holds paging error state in static properties that the whole process shares.
	/// </summary>
	internal static class PagingErrors
	{
		static PagingErrors()
		{
			// Read once, on first use of the class, from an embedded integer; any nonzero value
			// enables it.
			isEnabled = EmbeddedDataReader.ReadInt32(6610) != 0;
		}

		private static bool isEnabled;

		public static bool Error { get; set; }

		public static string Mensaje { get; set; }

		public static bool IsEnabled
		{
			get
			{
				return isEnabled;
			}
			set
			{
				isEnabled = value;
			}
		}

		private static readonly object syncRoot = new object();
	}
}
