/*
 * Records a mailing subscriber's email address and client id, with a list that finds a subscriber
 * by IdSuscriber.
 */
using System.Collections;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
		public class MailingSuscriber
		{
		
						// Variables globales.
						private int m_IdSuscriber;
			/// <summary>
			/// Stored as given; nothing here checks the address format or that it is non-null.
			/// </summary>
			private string m_AdresseEmail;
			private int m_IdClient;

			public int IdSuscriber
			{
				get { return m_IdSuscriber; }
				set { m_IdSuscriber = value; }
			}
			
			public string AdresseEmail
			{
				get { return m_AdresseEmail; }
				set { m_AdresseEmail = value; }
			}
			
			public int IdClient
			{
				get { return m_IdClient; }
				set { m_IdClient = value; }
			}

		}

		
		public class MailingSuscriberList : List<MailingSuscriber>
		{
			public MailingSuscriberList() : base() {}
			public MailingSuscriberList(IEnumerable<MailingSuscriber> collection) : base(collection) {}

			/// <summary>
			/// First match on IdSuscriber, or null; finding a subscriber by AdresseEmail or
			/// IdClient needs its own lookup.
			/// </summary>
			public MailingSuscriber GetByIdSuscriber(int id)
			{
				return this.Find(it => it.IdSuscriber == id);
			}
		}
	
}
