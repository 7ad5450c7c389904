/*
 * Holds a Caution record with a short type code, a decimal amount, a returned flag with its return
 * date, and a remark, plus a list that finds records by IdCaution. The properties are unchecked
 * pass-throughs to private fields hidden from the debugger.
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
	public class Caution
	{
		#region DataMembers

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdCaution;
		public int IdCaution
		{
			get
			{
				return m_IdCaution;
			}
			set
			{
				m_IdCaution = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private short m_TypeCaution;
		public short TypeCaution
		{
			get
			{
				return m_TypeCaution;
			}
			set
			{
				m_TypeCaution = value;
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
		private bool m_CautionRendu;
		public bool CautionRendu
		{
			get
			{
				return m_CautionRendu;
			}
			set
			{
				m_CautionRendu = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private DateTime m_DateRenduCaution;
		public DateTime DateRenduCaution
		{
			get
			{
				return m_DateRenduCaution;
			}
			set
			{
				m_DateRenduCaution = value;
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



	public class CautionList : System.Collections.Generic.List<Caution>
	{
		// Constructors
		public CautionList() : base()
		{}
		
		public CautionList(IEnumerable<Caution> collection) : base(collection)
		{}
		
		// Methods
		public Caution GetById(int id)
		{
			// Returns the first item in list order whose IdCaution equals id, or null when none
			// does.
			return this.Find(it => it.IdCaution == id);
		}
	}
}
