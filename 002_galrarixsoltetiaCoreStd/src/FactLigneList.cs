/*
 * A list of invoice lines whose GetById returns the first line with a matching IdLigne, or null.
 */
using System.Collections;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
	public class FactLigneList : List<FactLigne>
	{
		#region Constructors

		// Sa définition
		public FactLigneList()
		{
		}

		// Ici, c'est la définition d'une colletion
		public FactLigneList(IEnumerable<FactLigne> collection) : base(collection)
		{
		}

		#endregion
		#region Accesseurs

		public FactLigne GetById(int id)
		{
			return this.Find(delegate (FactLigne it) { return it.IdLigne == id; });
		}

		#endregion
	}
}
