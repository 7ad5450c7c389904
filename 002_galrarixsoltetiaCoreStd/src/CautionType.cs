/*
 * Pairs a CautionTypeEnum value with a label and offers static conversions between short codes,
 * enum values and labels. GetValue maps a stored short to the enum, GetLibelle gives its label,
 * and GetCautionTypes uses CreateCautionType to build a cached list of all four types, labels
 * included, for selection.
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
	public class CautionType
	{
		#region DataMembers
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private short m_IdCautionType;
		public short IdCautionType
		{
			get
			{
				return m_IdCautionType;
			}
			set
			{
				m_IdCautionType = value;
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
		#endregion
	}


	/// <summary>
	/// Static-only helper: the private constructor prevents instances, and the cached list in
	/// m_CautionTypes is shared by every caller.
	/// </summary>
	public sealed class CautionTypeEnumTools
	{
		#region Variables
		private static CautionTypeList m_CautionTypes;
		#endregion

		#region Constructor
		private CautionTypeEnumTools()
		{
			
		}
		#endregion

		/// <summary>
		/// Gives labels for the four declared members. Any other value, such as an undeclared cast
		/// integer, gives an empty string.
		/// </summary>
		public static string GetLibelle(CautionTypeEnum value)
		{
			switch (value)
			{
				case CautionTypeEnum.Cheque:
					return "Chèque";				
				case CautionTypeEnum.Liquide:
					return "Espèces";	
				case CautionTypeEnum.CB:
					return "Carte bancaire";	
				case CautionTypeEnum.Autre:
					return "Autre";
				default:
					return string.Empty;
			}			 
		}

		/// <summary>
		/// Null, or a short that is not declared, maps to Autre, so GetValue(null) returns the same
		/// result as a real Autre code. Callers cannot tell the two cases apart from the returned
		/// value.
		/// </summary>
		public static CautionTypeEnum GetValue(short? value)
		{
			if (value != null)
			{
				if (Enum.IsDefined(typeof(CautionTypeEnum), value.Value))
				{
					return (CautionTypeEnum) Enum.ToObject(typeof(CautionTypeEnum), value.Value);
				}
			}

			return (CautionTypeEnum) Enum.ToObject(typeof(CautionTypeEnum), CautionTypeEnum.Autre);
		}

		


		#region PrivateStaticFunction
		private static CautionType CreateCautionType(CautionTypeEnum IdCautionType)
		{
			CautionType _cautionType = new CautionType();
			_cautionType.IdCautionType = (short)IdCautionType;
			_cautionType.Libelle = CautionTypeEnumTools.GetLibelle(IdCautionType);

			return _cautionType;
		}
		#endregion

		#region PublicStaticFunction
		
        /// <summary>
        /// Built on the first call in the order Cheque, Liquide, CB, Autre, and the same instance
        /// is returned after that. Changes a caller makes to it are seen by every later caller.
        /// </summary>
        public static CautionTypeList GetCautionTypes()
        {
            if (m_CautionTypes == null)
            {
                m_CautionTypes = new CautionTypeList();
				m_CautionTypes.Add(CreateCautionType(CautionTypeEnum.Cheque));
				m_CautionTypes.Add(CreateCautionType(CautionTypeEnum.Liquide));
				m_CautionTypes.Add(CreateCautionType(CautionTypeEnum.CB));
				m_CautionTypes.Add(CreateCautionType(CautionTypeEnum.Autre));
            }
            return m_CautionTypes;
        }

		#endregion
	} // End  CautionTypeEnumTools

	public class CautionTypeList : List<CautionType>
	{
		// Constructors
		public CautionTypeList() : base()
		{}
		
		public CautionTypeList(IEnumerable<CautionType> collection) : base(collection)
		{}
		
		
		// Methods
		public CautionType GetById(short id)
		{
			// Returns the first entry whose IdCautionType equals id, or null.
			return this.Find(it => it.IdCautionType == id);
		}
	}
}
