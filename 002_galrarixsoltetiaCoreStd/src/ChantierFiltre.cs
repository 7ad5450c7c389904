/*
 * Holds optional search criteria for Chantier records and reports which of them apply. A null
 * criterion is not applied. Each HasRestrictionBy method tells a caller whether to add that one
 * condition, and HasRestriction says whether any of them applies.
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
	public class ChantierFiltre
	{
		#region DataMembers
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int? m_IdChantier;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int? m_IdAgence;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int? m_IdClient;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_CodeAffaire;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool? m_EstArchive;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool? m_UniquementActif;

		#endregion

		public ChantierFiltre()
		{
			this.ResetFiltre();
		}
		/// <summary>
		/// Sets the chantier, client, archive and active criteria to null and the code to an empty
		/// string. The constructor calls it, so a new filter starts with no restriction.
		/// </summary>
		public void ResetFiltre()
		{
			m_IdChantier = null;
			m_IdClient = null;
			m_CodeAffaire = String.Empty;
			m_EstArchive = null;
			m_UniquementActif = null;
		}

		public int? IdChantier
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


		public int? IdAgence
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

		public int? IdClient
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

		public bool? EstArchive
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
		public bool? UniquementActif
		{
			get
			{
				return m_UniquementActif;
			}
			set
			{
				m_UniquementActif = value;
			}
		}

		public bool HasRestriction()
		{
			return this.HasRestrictionByIdChantier() || this.HasRestrictionByIdClient() || this.HasRestrictionByIdAgence() || this.HasRestrictionByUniquementActif() || this.HasRestrictionByUniquementInactif() || HasRestrictionByEstChantierArchive() || HasRestrictionByCodeAffaire();
		}

		/// <summary>
		/// An id counts only when it is set and positive. For example, IdChantier = 0 applies no
		/// restriction.
		/// </summary>
		public bool HasRestrictionByIdChantier()
		{
			return this.IdChantier.HasValue && this.IdChantier.Value > 0;
		}

		public bool HasRestrictionByIdClient()
		{
			return this.IdClient.HasValue && this.IdClient.Value > 0;
		}

		public bool HasRestrictionByIdAgence()
		{
			return this.IdAgence.HasValue && this.IdAgence.Value > 0;
		}
		/// <summary>
		/// Only the empty string is excluded, so a null CodeAffaire also makes this true.
		/// </summary>
		public bool HasRestrictionByCodeAffaire()
		{
			return this.CodeAffaire != "" && this.CodeAffaire != String.Empty;
		}

        /// <summary>
        /// Any set value counts, true or false. Only null applies no archive restriction.
        /// </summary>
        public bool HasRestrictionByEstChantierArchive()
        {
            return this.EstArchive.HasValue;
        }
		/// <summary>
		/// UniquementActif has three states: true makes this method true, false makes
		/// HasRestrictionByUniquementInactif true, and null makes both false.
		/// </summary>
		public bool HasRestrictionByUniquementActif()
		{
			return this.UniquementActif.HasValue && this.UniquementActif.Value;
		}
		public bool HasRestrictionByUniquementInactif()
		{
			return this.UniquementActif.HasValue && ! this.UniquementActif.Value;
		}
	}
}
