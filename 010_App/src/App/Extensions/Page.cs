/*
 * Holds one page of items plus the page counters inherited from the base class.
 */
using System.Collections.Generic;

namespace App.Extensions
{
	internal sealed class Page<T> : PagedResultBase
		where T : class
	{
		public List<T> Items
		{
			get
			{
				return items;
			}
			set
			{
				items = value;
			}
		}

		private List<T> items = new List<T>();
	}
}
