using System;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
	/// <summary>
	/// List of page settings, looked up by page number.
	/// </summary>
	public class ParamPageContratLocList : List<ParamPageContratLoc>
	{
		#region Default constructor
		/// <summary>
		/// Class default constructor
		/// </summary>
		public ParamPageContratLocList()
        {
        }
       #endregion

		#region Specific constructor
		/// <summary>
		/// Specific ParamPageContratLocList constructor
		/// </summary>
		/// <remarks>
		/// Can be used when a collection must be instanciated from an other list
		/// </remarks>
		/// <param name="collection">list of ParamPageContratLoc</param>
		public ParamPageContratLocList(IEnumerable<ParamPageContratLoc> collection)
            : base(collection)
        {
        }
        #endregion

		#region Methods
		#region LIST GET
		/// <summary>
		/// Get the entity by his NumPage from the list
		/// </summary>
		/// <param name="_numPage">NumPage of the entity to find</param>
		/// <returns>Return the entity or NULL</returns>
		public ParamPageContratLoc GetByNumPage(Int32 _numPage)
		{
			// Find returns the first match, or null when no page has that number. If page numbers
			// repeat, the later entries are never returned.
			return Find(it => it.NumPage == _numPage);
		}
		#endregion
		#endregion
	}
}
