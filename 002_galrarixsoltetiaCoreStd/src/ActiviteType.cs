/*
 * Pairs an ActiviteTypeEnum value with a display label and offers static helpers that convert
 * between short codes, enum values and labels. GetValue turns a stored short into the enum and
 * GetLibelle gives the label for an enum value. GetActiviteTypes builds ActiviteType objects once
 * through CreateActiviteType and caches them as a selection list.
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

namespace galrarix.soltetia.CoreStd
{
	public class ActiviteType
	{
		#region DataMembers
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private short m_IdActiviteType;
		public short IdActiviteType
		{
			get
			{
				return m_IdActiviteType;
			}
			set
			{
				m_IdActiviteType = value;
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
	/// Static-only helper: the private constructor prevents instances, and m_ActiviteTypes is one
	/// cached list shared by all callers.
	/// </summary>
	public sealed class ActiviteTypeEnumTools
	{
		#region Variables
		private static ActiviteTypeList m_ActiviteTypes;
		#endregion

		#region Constructor
		private ActiviteTypeEnumTools()
		{
			
		}
		#endregion

		/// <summary>
		/// Gives labels for Location, Vente, Autre and Inconnue. Any other value, such as a cast
		/// integer not declared in the enum, yields an empty string.
		/// </summary>
		public static string GetLibelle(ActiviteTypeEnum value)
		{
			switch (value)
			{
				case ActiviteTypeEnum.Location:
					return "Location";				
				case ActiviteTypeEnum.Vente:
					return "Vente";	
				case ActiviteTypeEnum.Autre:
					return "Autre";
				case ActiviteTypeEnum.Inconnue:
					return "Inconnue";				
				default:
					return string.Empty;
			}			 
		}

		/// <summary>
		/// Null, or a short that is not a declared member, falls back to Inconnue. For example,
		/// GetValue(null) returns Inconnue.
		/// </summary>
		public static ActiviteTypeEnum GetValue(short? value)
		{
			if (value != null)
			{
				if (Enum.IsDefined(typeof(ActiviteTypeEnum), value.Value))
				{
					return (ActiviteTypeEnum) Enum.ToObject(typeof(ActiviteTypeEnum), value.Value);
				}
			}

			return (ActiviteTypeEnum) Enum.ToObject(typeof(ActiviteTypeEnum), ActiviteTypeEnum.Inconnue);
		}

		


		#region PrivateStaticFunction
		private static ActiviteType CreateActiviteType(ActiviteTypeEnum IdActiviteType)
		{
			ActiviteType _activiteType = new ActiviteType();
			_activiteType.IdActiviteType = (short)IdActiviteType;
			_activiteType.Libelle = ActiviteTypeEnumTools.GetLibelle(IdActiviteType);

			return _activiteType;
		}
		#endregion

		#region PublicStaticFunction
		
        /// <summary>
        /// The list is built on the first call, and the same instance is returned every time after
        /// that, so a caller that adds or removes items changes it for all later callers. Only
        /// Location and Vente are included; Autre and Inconnue have labels but are left out.
        /// </summary>
        public static ActiviteTypeList GetActiviteTypes()
        {
            if (m_ActiviteTypes == null)
            {
                m_ActiviteTypes = new ActiviteTypeList();
				m_ActiviteTypes.Add(CreateActiviteType(ActiviteTypeEnum.Location));
				m_ActiviteTypes.Add(CreateActiviteType(ActiviteTypeEnum.Vente));
            }
            return m_ActiviteTypes;
        }

		#endregion
	} // End  ActiviteTypeEnumTools

	public class ActiviteTypeList : List<ActiviteType>
	{
		// Constructors
		public ActiviteTypeList() : base()
		{}
		
		public ActiviteTypeList(IEnumerable<ActiviteType> collection) : base(collection)
		{}
		
		
		// Methods
		public ActiviteType GetById(short id)
		{
			// Returns the first entry whose IdActiviteType equals id, or null.
			return this.Find(it => it.IdActiviteType == id);
		}
	}
}
