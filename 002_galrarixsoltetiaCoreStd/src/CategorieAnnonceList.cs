/*
 * A List of CategorieAnnonce that adds a lookup by IdCat.
 */
using System.Collections;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
	public class CategorieAnnonceList : List<CategorieAnnonce> {
		
		public CategorieAnnonceList(){}
		
		public CategorieAnnonceList(IEnumerable<CategorieAnnonce> collection) : base(collection){}
		
		/// <summary>
		/// Returns the first item in list order whose IdCat matches, or null when none does.
		/// </summary>
		public CategorieAnnonce GetByIdCat(short id) {
			return Find(it => it.IdCat == id);
		}
	}
}
