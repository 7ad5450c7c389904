using System;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd 
{
    /// \class Reglement
	/// <summary>
	/// The class <c>Reglement</c> describes an instance of  type <c>Reglement</c>.
	/// </summary>
	public class Reglement 
	{
		#region Fields

		#region IdReglement

		/// <summary>
		/// The field m_IdReglement contains the value of the "IdReglement" property.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdReglement = (int)0;
		#endregion

        #region TypeReglement

        /// <summary>
		/// The field m_TypeReglement contains the value of the "TypeReglement" property.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private short m_TypeReglement = 0;
		#endregion


		#region IdModeReglement

		/// <summary>
		/// The field m_IdModeReglement contains the value of the "IdModeReglement" property.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private short m_IdModeReglement = (short)0;
		#endregion

		#region IdEntete

		/// <summary>
		/// The field m_IdFactEntete contains the value of the "IdFactEntete" property.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdFactEntete = 0;
		#endregion

		#region Libelle

		/// <summary>
		/// The field m_Libelle contains the value of the "Libelle" property.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_Libelle;
		#endregion

		#region DateReglement

		/// <summary>
		/// The field m_DateReglement contains the value of the "DateReglement" property.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private DateTime m_DateReglement = DateTime.MinValue;
		#endregion

		#region Montant

		/// <summary>
		/// The field m_Montant contains the value of the "Montant" property.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private decimal m_Montant = (decimal) 0;
		#endregion

        #region NumFacture

        /// <summary>
		/// The field m_NumFacture contains the value of the "NumFacture" property.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_NumFacture;
		#endregion

        #region ModeReglement

        /// <summary>
		/// The field m_ModeReglement contains the value of the "ModeReglement" property.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private ModeReglement m_ModeReglement = new ModeReglement();
        #endregion

        #region EstPointer

        /// <summary>
		/// The field m_EstPointer contains the value of the "EstPointer" property.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_EstPointer = false;
        #endregion
        #region DatePointage

        /// <summary>
		/// The field m_DatePointage contains the value of the "DatePointage" property.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private DateTime m_DatePointage = DateTime.MinValue;
        #endregion




        #endregion



        #region Properties

     
        #region IdReglement

        /// <summary>
		/// The property <c>IdReglement</c> gets/sets the value of the field <c>m_IdReglement</c>.
		/// The content of the field is described as follow : 
		/// <p>IdReglement</p>
		/// </summary>
		/// <value>
		/// The field 'm_IdReglement' is of type 'int'.
		/// </value>
		public  int IdReglement
		{
			get { return m_IdReglement; }
			set { m_IdReglement = value; }
		}
		#endregion

        #region TypeReglement

        /// <summary>
        /// Stored as a short so it can be passed to TypeReglementEnumTools.GetValue. Zero is the
        /// default of a new instance.
        /// </summary>
        public short TypeReglement
        {
            get { return m_TypeReglement; }
            set { m_TypeReglement = value; }
        }
        #endregion


        #region IdModeReglement

        /// <summary>
		/// The property <c>IdModeReglement</c> gets/sets the value of the field <c>m_IdModeReglement</c>.
		/// The content of the field is described as follow : 
		/// <p>IdModeReglement</p>
		/// </summary>
		/// <value>
		/// The field 'm_IdModeReglement' is of type 'short'.
		/// </value>
		public  short IdModeReglement
		{
			get { return m_IdModeReglement; }
			set { m_IdModeReglement = value; }
		}
		#endregion

		#region IdFactEntete

		/// <summary>
		/// The property <c>IdFactEntete</c> gets/sets the value of the field <c>m_IdFactEntete</c>.
		/// The content of the field is described as follow : 
		/// <p>IdentifiantEnteteFacture</p>
		/// </summary>
		/// <value>
		/// The field 'm_IdFactEntete' is of type 'int'.
		/// </value>
		public  int IdFactEntete
		{
			get { return m_IdFactEntete; }
			set { m_IdFactEntete = value; }
		}
		#endregion

		#region Libelle

		/// <summary>
		/// The property <c>Libelle</c> gets/sets the value of the field <c>m_Libelle</c>.
		/// The content of the field is described as follow : 
		/// <p>Libelle</p>
		/// </summary>
		/// <value>
		/// The field 'm_Libelle' is of type 'string'.
		/// </value>
		public  string Libelle
		{
			get { return m_Libelle; }
			set { m_Libelle = value; }
		}
		#endregion

		#region DateReglement

		/// <summary>
		///  La date contient la date et l'heure, nous avons besoin ou pas de l'heure pour les consultations
		///  donc nous avons besoin de donner la date simple sans l'heure.
		///  pour des raisons de clarté : tout ce qui est DateSeul sera sans l'heure.
		///  le reste avec l'heure.
		/// </summary>
		public  DateTime DateReglement
		{
			// Holds both the date and the time of the payment. DateTime.MinValue means the date
			// was never set.
			get { return m_DateReglement; }
			set { m_DateReglement = value; }
		}

		/// <summary>
		/// The property <c>DateReglementSeul</c> gets the value of the field <c>m_DateReglement</c>.
		/// The content of the field is described as follow : 
		/// <p>DateReglement</p>
		/// </summary>
		/// <value>
		/// The field 'm_DateReglement' is of type 'DateTime'.
		/// The DateTime without hours.
		/// </value>
		public  DateTime DateReglementSeul
		{
            // Drops the time part. For example, 14/03 at 16:45 becomes 14/03 at 00:00, which lets
            // payments be grouped or compared by day.
            get { return m_DateReglement.Date; }
			/*it's a read only property*/
		}
		#endregion

		#region Montant

		/// <summary>
		/// The property <c>Montant</c> gets/sets the value of the field <c>m_Montant</c>.
		/// The content of the field is described as follow : 
		/// <p>Montant</p>
		/// </summary>
		/// <value>
		/// The field 'm_Montant' is of type 'decimal'.
		/// </value>
		public  decimal Montant
		{
			get { return m_Montant; }
			set { m_Montant = value; }
		}
		#endregion

        #region NumFacture

        /// <summary>
		/// The property <c>NumFacture</c> gets/sets the value of the field <c>m_NumFacture</c>.
		/// The content of the field is described as follow : 
		/// <p>NumFacture</p>
		/// </summary>
		/// <value>
		/// The field 'm_NumFacture' is of type 'string'.
		/// </value>
		public  string NumFacture
		{
			get { return m_NumFacture; }
			set { m_NumFacture = value; }
		}
		#endregion

        #region ModeReglement

        /// <summary>
        /// A new instance already holds an empty ModeReglement, so reading members does not fail on
        /// null. The setter accepts null, and after that it no longer holds. Nothing keeps this
        /// object in step with IdModeReglement; the two can disagree.
        /// </summary>
        public  ModeReglement ModeReglement
		{
			get { return m_ModeReglement; }
			set { m_ModeReglement = value; }
		}
		#endregion

        #region EstPointer

        /// <summary>
		/// The property <c>EstPointer</c> gets/sets the value of the field <c>m_EstPointer</c>.
		/// The content of the field is described as follow : 
		/// <p>Est pointé</p>
		/// </summary>
		public  bool EstPointer
		{
			get { return m_EstPointer; }
			set { m_EstPointer = value; }
		}
        #endregion

        #region DatePointage

		/// <summary>
		/// Date the payment was marked as checked. DateTime.MinValue means it was never set, and
		/// nothing ties this value to EstPointer.
		/// </summary>
		public  DateTime DatePointage
		{
			get { return m_DatePointage; }
			set { m_DatePointage = value; }
		}
		#endregion


		#endregion
	}
}
