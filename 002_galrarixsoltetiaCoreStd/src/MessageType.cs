/*
 * Pairs a short message type id with its label; the list finds a type by that id, returning the
 * first match or null.
 */
using System.Collections;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
		public class MessageType
		{
		
						// Variables globales.
			private short m_IdMessageType;
			private string m_Libelle;

			public short IdMessageType
			{
				get { return m_IdMessageType; }
				set { m_IdMessageType = value; }
			}
			
			public string Libelle
			{
				get { return m_Libelle; }
				set { m_Libelle = value; }
			}

		}

		
		public class MessageTypeList : List<MessageType>
		{
			public MessageTypeList() : base() {}
			public MessageTypeList(IEnumerable<MessageType> collection) : base(collection) {}

			/// <summary>
			/// Takes a short to match IdMessageType exactly; MessageTypeEnumTools.GetMessageTypes
			/// fills such a list.
			/// </summary>
			public MessageType GetById(short id)
			{
				return this.Find(it => it.IdMessageType == id);
			}
		}
	
}
