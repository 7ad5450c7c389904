/*
 * A List of PermisConduire that adds a lookup by id.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
	public class PermisConduireList : List<PermisConduire> {
		
		public PermisConduireList(){}
		
		public PermisConduireList(IEnumerable<PermisConduire> collection) : base(collection){}
		
		/// <summary>
		/// Returns the first item whose id matches, or null when none does.
		/// </summary>
		public PermisConduire GetById(short id) {
			return Find(it => it.id == id);
		}
	}
}
