/*
 * Holds an Arrhes record with a short type code, a decimal amount, a returned flag with its return
 * date, and a remark, plus a list that finds records by IdArrhes. The properties are plain
 * pass-throughs to debugger-hidden fields, and no value is validated.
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
public class Arrhes
{

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdArrhes;
		public int IdArrhes
		{
			get
			{
				return m_IdArrhes;
			}
			set
			{
				m_IdArrhes = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private short m_TypeArrhes;
		public short TypeArrhes
		{
			get
			{
				return m_TypeArrhes;
			}
			set
			{
				m_TypeArrhes = value;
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
		private bool m_ArrhesRendu;
		public bool ArrhesRendu
		{
			get
			{
				return m_ArrhesRendu;
			}
			set
			{
				m_ArrhesRendu = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private DateTime m_DateRenduArrhes;
		public DateTime DateRenduArrhes
		{
			get
			{
				return m_DateRenduArrhes;
			}
			set
			{
				m_DateRenduArrhes = value;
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
} // END Class Arrhes

public class ArrhesList : System.Collections.Generic.List<Arrhes>
{
	// Constructors
	public ArrhesList() : base()
	{}
	
	public ArrhesList(IEnumerable<Arrhes> collection) : base(collection)
	{}
	
	// Methods
	public Arrhes GetById(int id)
	{
		// Returns the first item in list order whose IdArrhes equals id, or null when none does.
		return this.Find(it => it.IdArrhes == id);
	}
}
}
