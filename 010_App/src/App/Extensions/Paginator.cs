/*
 * Cuts a sequence, or the rows of a DataTable, into fixed-size pages. SplitIntoPages gets the page
 * count from CommonExtensions.CountPages over the whole source. It then calls CreatePage once for
 * each zero-based index, passing that count so CreatePage does not count again. Each call
 * enumerates the source again with Skip and Take. A predicate filters items before skipping, but
 * the page count still comes from the unfiltered source.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;

namespace App.Extensions
{
	internal sealed class Paginator<T>
		where T : class
	{
		/// <summary>
		/// Only SplitIntoPages writes this, using the unfiltered item count of its last non-empty
		/// call; a null or empty source leaves it unchanged.
		/// </summary>
		public int TotalItems
		{
			get
			{
				return totalItems;
			}
			set
			{
				totalItems = value;
			}
		}

		/// <summary>
		/// Returns the items at positions pageIndex*pageSize onward, at most pageSize of them; for
		/// example, index 2 with size 10 gives items 20–29 and PageIndex 3.
		/// </summary>
		public Page<T> CreatePage(
			IEnumerable<T> source, 
			int pageIndex, 
			int pageSize, 
			int totalPages = 0, 
			Func<T, bool> predicate = null)
		{
			Page<T> page = new Page<T>();
			page.TotalPorPagina = pageSize;
			page.PageIndex = pageIndex + 1;
					
			// A totalPages of 0 means "count it here"; SplitIntoPages passes its own count
			// instead.
			if (totalPages == 0)
			{
				page.TotalDePag = CommonExtensions.CountPages(source, pageSize);
			}
			else
			{
				page.TotalDePag = totalPages;
			}

			// With no pages, Items stays empty and TotalEnEstaPag stays 0.
			if (page.TotalDePag > 0)
			{
				if (predicate == null)
				{
					page.Items = source
					.Skip(pageIndex * pageSize)
					.Take(pageSize)
					.ToList();
				}
				else
				{
					// Positions refer to matching items only, since the filter runs before Skip.
					page.Items = source.Where(predicate)
					.Skip(pageIndex * pageSize)
					.Take(pageSize)
					.ToList();
				}

				// The last page may be short: 25 items at size 10 give 5 items on index 2.
				page.TotalEnEstaPag = page.Items.Count();
			}

			return page;
		}

		/// <summary>
		/// Returns an empty list for a null or empty source, otherwise one page for each index from
		/// 0 to the count minus one.
		/// </summary>
		public IEnumerable<Page<T>> SplitIntoPages(IEnumerable<T> source, int pageSize, Func<T, bool> predicate = null)
		{
			List<Page<T>> pages = new List<Page<T>>();
			if (source != null)
			{
				if (source.Any())
				{
					TotalItems = source.Count();

					int pageCount = CommonExtensions.CountPages(source, pageSize);
					for (int i = 0; i < pageCount; i += 1)
					{
						Page<T> page = CreatePage(source, i, pageSize, pageCount, predicate);
						pages.Add(page);
					}
				}
			}

			return pages;
		}

		/// <summary>
		/// Pages the table's rows the same way, but Items gets at most one DataTable copied from
		/// the selected rows.
		/// </summary>
		public Page<DataTable> CreatePage(DataTable source, int pageIndex, int pageSize, int totalPages = 0, Func<DataRow, bool> predicate = null)
		{
			Page<DataTable> page = new Page<DataTable>();
			page.TotalPorPagina = pageSize;
			page.PageIndex = pageIndex + 1;

			if (totalPages == 0)
			{
				page.TotalDePag = CommonExtensions.CountPages(source.AsEnumerable(), pageSize);
			}
			else
			{
				page.TotalDePag = totalPages;
			}

			if (page.TotalDePag > 0)
			{
				List<DataRow> rows;
				if (predicate == null)
				{
					rows = source
						.AsEnumerable()
						.Skip(pageIndex * pageSize)
						.Take(pageSize)
						.ToList();
				}
				else
				{
					rows = source
						.AsEnumerable()
						.Where(predicate)
						.Skip(pageIndex * pageSize)
						.Take(pageSize)
						.ToList();
				}

				// CopyToDataTable throws when it has no rows, so an empty slice adds no table and
				// the count stays 0.
				if (rows.Count > 0)
				{
					page.Items.Add(rows.CopyToDataTable());
				}

				page.TotalEnEstaPag = page.Items.Count();
			}

			return page;
		}

		public IEnumerable<Page<DataTable>> SplitIntoPages(DataTable source, int pageSize, Func<DataRow, bool> predicate = null)
		{
			List<Page<DataTable>> pages = new List<Page<DataTable>>();
			if (source != null)
			{
				if (source.AsEnumerable().Any())
				{
					TotalItems = source.AsEnumerable().Count();

					int pageCount = CommonExtensions.CountPages(source.AsEnumerable(), pageSize);
					for (int i = 0; i < pageCount; i += 1)
					{
						Page<DataTable> page = CreatePage(source, i, pageSize, pageCount, predicate);
						pages.Add(page);
					}
				}
			}

			return pages;
		}

		private int totalItems = 0;
	}
}
