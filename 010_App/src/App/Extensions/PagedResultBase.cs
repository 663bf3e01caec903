/*
 * Stores the counters shared by every page result: total pages, page size, the one-based page
 * index and how many entries the page holds. Paginator fills them in.
 */
namespace App.Extensions
{
	internal abstract class PagedResultBase
	{
		public int TotalDePag
		{
			get
			{
				return totalPages;
			}
			set
			{
				totalPages = value;
			}
		}

		public int TotalPorPagina
		{
			get
			{
				return pageSize;
			}
			set
			{
				pageSize = value;
			}
		}

		/// <summary>
		/// One-based: CreatePage stores pageIndex + 1, so the first page, index 0, shows as 1.
		/// </summary>
		public int PageIndex
		{
			get
			{
				return pageIndex;
			}
			set
			{
				pageIndex = value;
			}
		}

		/// <summary>
		/// For Page&lt;DataTable&gt; this counts tables, 0 or 1, not rows.
		/// </summary>
		public int TotalEnEstaPag
		{
			get
			{
				return itemsOnPage;
			}
			set
			{
				itemsOnPage = value;
			}
		}

		[System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
		private int totalPages;

		[System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
		private int pageSize;

		[System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
		private int pageIndex;

		[System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
		private int itemsOnPage;
	}
}
