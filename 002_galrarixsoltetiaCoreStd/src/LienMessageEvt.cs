/*
 * Links a message to an event through their ids, and keeps such links in a list that can be
 * searched by link id.
 */
using System.Collections;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
		public class LienMessageEvt
		{
		
						// Variables globales.
						private int m_IdLien;
			private int m_IdEvt;
			private int m_IdMessage;

			public int IdLien
			{
				get { return m_IdLien; }
				set { m_IdLien = value; }
			}
			
			public int IdEvt
			{
				get { return m_IdEvt; }
				set { m_IdEvt = value; }
			}
			
			public int IdMessage
			{
				get { return m_IdMessage; }
				set { m_IdMessage = value; }
			}

		}

		
		public class LienMessageEvtList : List<LienMessageEvt>
		{
			public LienMessageEvtList() : base() {}
			public LienMessageEvtList(IEnumerable<LienMessageEvt> collection) : base(collection) {}

			/// <summary>
			/// Returns the first link whose IdLien equals id, or null when none matches; IdEvt and
			/// IdMessage are not searched.
			/// </summary>
			public LienMessageEvt GetById(int id)
			{
				return this.Find(it => it.IdLien == id);
			}
		}
	
}
