/*
 * Holds a DepotGarantie record with a short type code, a decimal amount, a returned flag with its
 * return date, and a remark, plus a list that finds records by IdDepotGarantie. The properties are
 * plain pass-throughs to debugger-hidden fields, and no value is validated or derived.
 */
using System;
using System.Collections;
using System.Collections.Generic;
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

using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.CoreStd
{
	public class DepotGarantie
	{
		#region DataMembers

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdDepotGarantie;
		public int IdDepotGarantie
		{
			get
			{
				return m_IdDepotGarantie;
			}
			set
			{
				m_IdDepotGarantie = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private short m_TypeDepotGarantie;
		public short TypeDepotGarantie
		{
			get
			{
				return m_TypeDepotGarantie;
			}
			set
			{
				m_TypeDepotGarantie = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private decimal m_Montant;
		public decimal Montant
		{
			get
			{
				return m_Montant;
			}
			set
			{
				m_Montant = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_DepotGarantieRendu;
		public bool DepotGarantieRendu
		{
			get
			{
				return m_DepotGarantieRendu;
			}
			set
			{
				m_DepotGarantieRendu = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private DateTime m_DateRenduDepotGarantie;
		public DateTime DateRenduDepotGarantie
		{
			get
			{
				return m_DateRenduDepotGarantie;
			}
			set
			{
				m_DateRenduDepotGarantie = value;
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

		#endregion
	}



	public class DepotGarantieList : System.Collections.Generic.List<DepotGarantie>
	{
		// Constructors
		public DepotGarantieList() : base()
		{}
		
		public DepotGarantieList(IEnumerable<DepotGarantie> collection) : base(collection)
		{}
		
		// Methods
		public DepotGarantie GetById(int id)
		{
			// Returns the first item in list order whose IdDepotGarantie equals id, or null when
			// none does, so callers must check for null.
			return this.Find(it => it.IdDepotGarantie == id);
		}
	}
}
