/*
 * Holds an Acompte record with a short type code, a decimal amount, a returned flag with its
 * return date, and a remark, plus a list that finds records by IdAcompte. Every property is a
 * plain pass-through to a private field hidden from the debugger, and no value is validated.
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
	public class Acompte
	{
		#region DataMembers

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdAcompte;
		public int IdAcompte
		{
			get
			{
				return m_IdAcompte;
			}
			set
			{
				m_IdAcompte = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private short m_TypeAcompte;
		public short TypeAcompte
		{
			get
			{
				return m_TypeAcompte;
			}
			set
			{
				m_TypeAcompte = value;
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
		private bool m_AcompteRendu;
		public bool AcompteRendu
		{
			get
			{
				return m_AcompteRendu;
			}
			set
			{
				m_AcompteRendu = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private DateTime m_DateRenduAcompte;
		public DateTime DateRenduAcompte
		{
			get
			{
				return m_DateRenduAcompte;
			}
			set
			{
				m_DateRenduAcompte = value;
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


	public class AcompteList : System.Collections.Generic.List<Acompte>
	{
		// Constructors
		public AcompteList() : base()
		{}
		
		public AcompteList(IEnumerable<Acompte> collection) : base(collection)
		{}
		
		// Methods
		public Acompte GetById(int id)
		{
			// Returns the first item in list order whose IdAcompte equals id, or null when none
			// does.
			return this.Find(it => it.IdAcompte == id);
		}
	}
}
