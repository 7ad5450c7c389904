/*
 * Holds one Accessoire record as plain get/set properties over private fields, and a list type
 * that looks accessories up by id. The backing fields are hidden from the debugger, so only the
 * public properties show when an instance is inspected. No property checks or changes the value it
 * is given.
 */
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

namespace galrarix.soltetia.CoreStd
{
	public class Accessoire
	{
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_idAcccessoire;
		public int idAcccessoire
		{
			get
			{
				return m_idAcccessoire;
			}
			set
			{
				m_idAcccessoire = value;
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
		private bool m_Fonctionnel;
		public bool Fonctionnel
		{
			get
			{
				return m_Fonctionnel;
			}
			set
			{
				m_Fonctionnel = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_Reference;
		public string Reference
		{
			get
			{
				return m_Reference;
			}
			set
			{
				m_Reference = value;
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
	}

	/// <summary>
	/// AccessoireList is a List&lt;Accessoire&gt; with an id lookup. Both constructors only forward
	/// to the base list; the second copies the items of the given sequence.
	/// </summary>
	public class AccessoireList : List<Accessoire>
	{
		// Constructors
		public AccessoireList() : base()
		{}
		
		public AccessoireList(IEnumerable<Accessoire> collection) : base(collection)
		{}
		
		
		// Methods
		public Accessoire GetByIdAccessoire(int id)
		{
			// List.Find walks the items in order and returns the first whose idAcccessoire equals
			// id, so with duplicate ids the earliest one wins. When nothing matches it returns
			// null, and callers must check for that.
			return this.Find(it => it.idAcccessoire == id);
		}
	}
}
