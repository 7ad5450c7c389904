/*
 * Carries a message with its type, event date, title, text and a display window, plus a list that
 * looks messages up by IdMessage.
 */
using System.Collections;
using System.Collections.Generic;
using System;

namespace galrarix.soltetia.CoreStd
{
	

		public class Message
		{
		
						// Variables globales.
			private int m_IdMessage;
			/// <summary>
			/// A short code; MessageTypeEnumTools.GetValue turns it into a MessageTypeEnum, falling
			/// back to the member with value 0 for an unknown code.
			/// </summary>
			private short m_TypeMessage;
			private DateTime m_DateEvt;
			private string m_Titre;
			private string m_Descriptif;
			/// <summary>
			/// The display flag and window are stored independently: nothing ties StatutAffichage
			/// to DebutAffichage and FinAffichage or checks that the start precedes the end.
			/// DateTime fields that are never set stay at DateTime.MinValue.
			/// </summary>
			private bool m_StatutAffichage;
			private DateTime m_DebutAffichage;
			private DateTime m_FinAffichage;

			public int IdMessage
			{
				get { return m_IdMessage; }
				set { m_IdMessage = value; }
			}
			
			public short TypeMessage
			{
				get { return m_TypeMessage; }
				set { m_TypeMessage = value; }
			}
			
			public DateTime DateEvt
			{
				get { return m_DateEvt; }
				set { m_DateEvt = value; }
			}
			
			public string Titre
			{
				get { return m_Titre; }
				set { m_Titre = value; }
			}
			
			public string Descriptif
			{
				get { return m_Descriptif; }
				set { m_Descriptif = value; }
			}
			
			public bool StatutAffichage
			{
				get { return m_StatutAffichage; }
				set { m_StatutAffichage = value; }
			}
			
			public DateTime DebutAffichage
			{
				get { return m_DebutAffichage; }
				set { m_DebutAffichage = value; }
			}
			
			public DateTime FinAffichage
			{
				get { return m_FinAffichage; }
				set { m_FinAffichage = value; }
			}

    }

		
		public class MessageList : List<Message>
		{
			public MessageList() : base() {}
			public MessageList(IEnumerable<Message> collection) : base(collection) {}

			public Message GetById(int id)
			{
				return this.Find(it => it.IdMessage == id);
			}
		}
	
}
