using System;
using System.Diagnostics;
namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// This object represents the properties and methods of a <see cref="PermisConduire"/>.<br/>
    /// </summary>
    public class PermisConduire
    {
		
		#region Declaration
		
		#region Members
		// Backing fields
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_id;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private String m_Libelle;
        #endregion
        
		#endregion
		
		#region Constructors
		
		/// <summary>
		/// Nothing is initialised here, so a new instance has id 0 and a null Libelle until both
		/// are set.
		/// </summary>
		public PermisConduire()
		{
			
		}
		#endregion
    
		
		#region Proprietes
		/// <summary>
        /// Gets or sets the Id value.<br/>
        /// </summary>
		public Int32 id
        {
			get { return m_id;}
			set { m_id = value;}
		}

		/// <summary>
        /// Gets or sets the Libelle value.<br/>
        /// </summary>
		public String Libelle
        {
			// The setter stores any string unchanged, including null or empty.
			get { return m_Libelle;}
			set { m_Libelle = value;}
		}

        #endregion
    }
}
