/*
 * Holds one Chantier record: a business code and label, the ids of its agency, client and address,
 * an Adresse object, active and archived flags, a remark, a list of attached items, two calendar
 * settings and a display order. It is marked [Serializable], so runtime serializers that work on
 * fields can write it. Those serializers also need Adresse, ItemList and ParametrageCalendrier to
 * be serializable, because they write the private fields, not the properties.
 */
using System;
using System.Diagnostics;
using System.Runtime;
using System.Runtime.CompilerServices;
using System.Security.Permissions;
using System.Security.Principal;
using System.Security.AccessControl;
using System.IO.Ports;

using System.Windows;
using System.Windows.Interop;
using System.Windows.Ink;
using System.Windows.Controls;
using System.Windows.Annotations;
using System.Windows.Annotations.Storage;

using MySql.Data;
using MySql.Data.MySqlClient;

using System.Net.Sockets;
using System.Net.Security;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;



using PdfSharp;
using PdfSharp.Drawing;
using PdfSharp.Pdf;

namespace galrarix.soltetia.CoreStd
{
	[Serializable]
	public class Chantier
	{
		#region DataMembers

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdChantier;
		public int IdChantier
		{
			get
			{
				return m_IdChantier;
			}
			set
			{
				m_IdChantier = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_CodeAffaire;
		public string CodeAffaire
		{
			get
			{
				return m_CodeAffaire;
			}
			set
			{
				m_CodeAffaire = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_Libelle;
		public string Libelle
		{
			get
			{
				return m_Libelle;
			}
			set
			{
				m_Libelle = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdAgence;
		public int IdAgence
		{
			get
			{
				return m_IdAgence;
			}
			set
			{
				m_IdAgence = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdClient;
		public int IdClient
		{
			get
			{
				return m_IdClient;
			}
			set
			{
				m_IdClient = value;
			}
		}

		/// <summary>
		/// IdAdresse and the Adresse object are separate members, and setting one does not update
		/// the other.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdAdresse;
		public int IdAdresse
		{
			get
			{
				return m_IdAdresse;
			}
			set
			{
				m_IdAdresse = value;
			}
		}

		/// <summary>
		/// Created with each instance, so Adresse is non-null by default, unlike LstItemRattacher
		/// and the two calendar settings, which stay null until set.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		Adresse m_Adresse = new Adresse();
		public Adresse Adresse
		{
			get
			{
				return m_Adresse;
			}
			set
			{
				m_Adresse = value;
			}
		}

		/// <summary>
		/// EstActif and EstArchive are independent flags. ChantierFiltre tests them through
		/// separate criteria.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_EstActif;
		public bool EstActif
		{
			get
			{
				return m_EstActif;
			}
			set
			{
				m_EstActif = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_EstArchive;
		public bool EstArchive
		{
			get
			{
				return m_EstArchive;
			}
			set
			{
				m_EstArchive = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_Remarque;
		public string Remarque
		{
			get
			{
				return m_Remarque;
			}
			set
			{
				m_Remarque = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private ItemList m_LstItemRattacher;
		public ItemList LstItemRattacher
		{
			get
			{
				return m_LstItemRattacher;
			}
			set
			{
				m_LstItemRattacher = value;
			}
		}


		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private ParametrageCalendrier m_ParamCal1;
		public ParametrageCalendrier ParamCal1
		{
			get
			{
				return m_ParamCal1;
			}
			set
			{
				m_ParamCal1 = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private ParametrageCalendrier m_ParamCal2;
		public ParametrageCalendrier ParamCal2
		{
			get
			{
				return m_ParamCal2;
			}
			set
			{
				m_ParamCal2 = value;
			}
		}

		/// <summary>
		/// OrdreAffichage defaults to 0. This class neither sorts by it nor keeps its values
		/// unique.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_OrdreAffichage;
		public int OrdreAffichage
		{
			get
			{
				return m_OrdreAffichage;
			}
			set
			{
				m_OrdreAffichage = value;
			}
		}
		#endregion
	}
}
