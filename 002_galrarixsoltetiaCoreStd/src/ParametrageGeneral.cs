/*
 * Holds the application's general settings in one mutable object. These cover working hours and
 * days, a working flag for each weekday, permissions on events and invoices, planning display
 * defaults, the logo and general-conditions files, tariff labels, cached lists of agencies, items
 * and sites, and the current user. The constructor sets only the defaults that differ from the
 * type defaults. Every property after that is a plain get/set over its backing field, with no
 * validation or change notification, so a read returns exactly the last value assigned.
 * Reference-typed properties hand out the stored instance itself, so a change made through a
 * returned list, array or object is seen by every other holder of this settings object.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    public partial class ParametrageGeneral
    {
		
		#region Declaration
		
		#region Members
		// Backing fields
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdParamGeneral;
		/// <summary>
		/// The backing fields are hidden from the debugger by this attribute, so the debugger shows
		/// only the public properties. The constructor does not set this field, so it stays 0 until
		/// assigned. It is a decimal, so a fractional value such as 7.5 hours is kept exactly.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private decimal m_NbHeureParJour;
		/// <summary>
		/// Like NbHeureParJour, this and NbJourMois start at 0, so any code that divides by them
		/// sees 0 until real settings are loaded.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private decimal m_NbJourSemaine;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private decimal m_NbJourMois;
		/// <summary>
		/// Starts false, because the constructor does not set it.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_ArrondirQtyUnitaire;
		/// <summary>
		/// This and HeureDebutJournee are nullable and stay null until assigned. They differ from
		/// HeureDebutLoc and HeureFinLoc, which the constructor fills.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private DateTime? m_HeureFinJournee;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private DateTime? m_HeureDebutJournee;
		/// <summary>
		/// The seven weekday flags are declared false, but the constructor sets all of them to
		/// true. A fresh object therefore treats every day of the week as a working day.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_LundiEstJourOuvrer;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_MardiEstJourOuvrer;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_MercrediEstJourOuvrer;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_JeudiEstJourOuvrer;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_VendrediEstJourOuvrer;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_SamediEstJourOuvrer;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_DimancheEstJourOuvrer;
		/// <summary>
		/// This is a bare short code with no enum type attached here, and it defaults to 0.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private short m_PeriodeFacturationEvt;
		/// <summary>
		/// This and AutoriseModifEvtEnCours default to false, so both kinds of change are refused
		/// until enabled.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_AutoriseModifEvtAnterieur;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_AutoriseModifEvtEnCours;
		/// <summary>
		/// The currency is held as a short code, not an object, and is 0 until set.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private short m_Devise;
		/// <summary>
		/// This is a decimal rate that starts at 0.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private decimal m_TauxAssuranceLoc;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_GererUtilisateur;
		/// <summary>
		/// Stays null until assigned, unlike m_CurrentUserRegister, which the constructor always
		/// creates.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private Utilisateur m_CurrentUtilisateur;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private UserRegister m_CurrentUserRegister;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private Client m_ClientUserLogiciel;
		/// <summary>
		/// Starts null, so a caller must assign a list before adding identifiers through
		/// DisplayedIdtemGroupList.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private List<Int32> m_DisplayedIdtemGroupList;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private GenericItemLibelle m_GenericItemLibelleParam;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private short m_ModeAffichagePlanningParDefaut;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_HauteurLigneDefaut;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_NbMoisAAfficher;
		/// <summary>
		/// The constructor sets this to true, not the type default of false.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_MettreAjourCGetLogo;
		/// <summary>
		/// The logo is described by three separate fields: path, bytes and size. Nothing here keeps
		/// m_SizeImgLogo equal to the array length, so code that replaces one should update the
		/// others.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_CheminLogo;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private byte[] m_ImageLogoByte;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private long m_SizeImgLogo;
		/// <summary>
		/// The general-conditions file follows the same path, bytes and size pattern as the logo,
		/// with no link between the three fields.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_CheminConditionGeneral;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private byte[] m_ImageConditionGeneralByte;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private long m_SizeImgConditionGenerale;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private JeuCouleur m_JeuCouleur;
		// Transfer libelle tarifs to ParametrageGeneral
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_LibelleTarif1;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_LibelleTarif2;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_LibelleTarif3;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_NbPeriodeInJour;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private AgenceList m_LstAllAgence;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private CoreStd.ItemEmplacementList m_lstAllCurrentAgenceItem;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private CoreStd.ItemList m_LstAllItem;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private CoreStd.ChantierList m_LstAllChantier;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_ChargementAutoInfosEvtSelected;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_UseLocationLiee;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_UseProlongationAutoLoc;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_GererLivraisonLoc;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_ControleAccessoire;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_FactureTextMentionLegale;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_FactureTextPied;
		/// <summary>
		/// The constructor creates this counter, so CompteurFacture is not null on a new object.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private CompteurFacture m_CompteurFacture;
		/// <summary>
		/// The four invoice permission flags start false. Edited and integrated invoices can
		/// therefore be neither changed nor deleted until a flag is enabled.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_AutoriseSuppressionFactureEditee;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_AutoriseModificationFactureEditee;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_AutoriseModificationFactureIntegree;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_AutoriseSuppressionFactureIntegree;
		/// <summary>
		/// Both rental hours are filled by the constructor with today's date plus a fixed time.
		/// Only their time of day carries a setting.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private Nullable<DateTime> m_HeureDebutLoc;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private Nullable<DateTime> m_HeureFinLoc;
		// Mode Classement des items
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private short m_ModeClassementItem;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_LimiteA2Decimal;
		// Si True le tel est affiche dans la facture PDF
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_ShowTelInFacture;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_ShowTooltipEvt;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_ShowPageCG;
		/// <summary>
		/// This and m_LibelleAssurance are null until assigned.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_RemarqueContratLoc;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_LibelleAssurance;
        #endregion
               
 	  	#endregion
		
		#region Constructors
		
		/// <summary>
		/// Builds an object with usable defaults before real settings are loaded. Fields not
		/// mentioned here keep the type defaults of 0, false or null.
		/// </summary>
		public ParametrageGeneral()
		{
			// All seven days are marked as working days, so the object describes a full seven-day
			// week until settings say otherwise.
			m_LundiEstJourOuvrer = true;
			m_MardiEstJourOuvrer = true;
			m_MercrediEstJourOuvrer = true;
			m_JeudiEstJourOuvrer = true;
			m_VendrediEstJourOuvrer = true;
			m_SamediEstJourOuvrer = true;
			m_DimancheEstJourOuvrer = true;
			// The register is created eagerly, so CurrentUserRegister can be used right away. This
			// differs from CurrentUtilisateur, which stays null.
			m_CurrentUserRegister = new UserRegister();
			// True by default, in contrast to the other flags left at false.
			m_MettreAjourCGetLogo = true;
			// This assignment repeats the bool default of false.
			m_UseProlongationAutoLoc = false;
			// Delivery handling is on by default.
			m_GererLivraisonLoc = true;
			// The counter is created eagerly, so CompteurFacture is never null on a fresh
			// instance.
			m_CompteurFacture=new CompteurFacture();
			// The value is assembled from DateTime.Now's year, month and day with the time
			// 07:30:00. For example, an object built on any given day gets that day at 07:30.
			m_HeureDebutLoc = new DateTime(DateTime.Now.Date.Year, DateTime.Now.Date.Month, DateTime.Now.Date.Day, 7, 30, 0);
			// Uses the same date parts with 18:00:00. This gives a default rental window from
			// 07:30 to 18:00 on the day of construction.
			m_HeureFinLoc = new DateTime(DateTime.Now.Date.Year, DateTime.Now.Date.Month, DateTime.Now.Date.Day, 18, 0, 0);
			// The enum member is cast to short because the field and property are Int16.
			m_ModeClassementItem = (short)ModeClassementItemEnum.ParOrdreAffichageClassique;
		}
		#endregion
    
		
		#region Proprietes
		/// <summary>
		/// Like every property here, it reads and writes the backing field directly, with no range
		/// check.
		/// </summary>
		public Int32 IdParamGeneral
        {
			get { return m_IdParamGeneral;}
			set { m_IdParamGeneral = value;}
		}

        public Decimal NbHeureParJour
        {
			get { return m_NbHeureParJour;}
			set { m_NbHeureParJour = value;}
		}

        public Decimal NbJourSemaine
        {
			get { return m_NbJourSemaine;}
			set { m_NbJourSemaine = value;}
		}

        public Decimal NbJourMois
        {
			get { return m_NbJourMois;}
			set { m_NbJourMois = value;}
		}

        public Boolean ArrondirQtyUnitaire
        {
			get { return m_ArrondirQtyUnitaire;}
			set { m_ArrondirQtyUnitaire = value;}
		}

        public DateTime? HeureFinJournee
        {
			get { return m_HeureFinJournee;}
			set { m_HeureFinJournee = value;}
		}

        public DateTime? HeureDebutJournee
        {
			get { return m_HeureDebutJournee;}
			set { m_HeureDebutJournee = value;}
		}

        public Boolean LundiEstJourOuvrer
        {
			get { return m_LundiEstJourOuvrer;}
			set { m_LundiEstJourOuvrer = value;}
		}

        public Boolean MardiEstJourOuvrer
        {
			get { return m_MardiEstJourOuvrer;}
			set { m_MardiEstJourOuvrer = value;}
		}

        public Boolean MercrediEstJourOuvrer
        {
			get { return m_MercrediEstJourOuvrer;}
			set { m_MercrediEstJourOuvrer = value;}
		}

        public Boolean JeudiEstJourOuvrer
        {
			get { return m_JeudiEstJourOuvrer;}
			set { m_JeudiEstJourOuvrer = value;}
		}

        public Boolean VendrediEstJourOuvrer
        {
			get { return m_VendrediEstJourOuvrer;}
			set { m_VendrediEstJourOuvrer = value;}
		}

        public Boolean SamediEstJourOuvrer
        {
			get { return m_SamediEstJourOuvrer;}
			set { m_SamediEstJourOuvrer = value;}
		}

        public Boolean DimancheEstJourOuvrer
        {
			get { return m_DimancheEstJourOuvrer;}
			set { m_DimancheEstJourOuvrer = value;}
		}

        public Int16 PeriodeFacturationEvt
        {
			get { return m_PeriodeFacturationEvt;}
			set { m_PeriodeFacturationEvt = value;}
		}

        public Boolean AutoriseModifEvtAnterieur
        {
			get { return m_AutoriseModifEvtAnterieur;}
			set { m_AutoriseModifEvtAnterieur = value;}
		}

        public Boolean AutoriseModifEvtEnCours
        {
			get { return m_AutoriseModifEvtEnCours;}
			set { m_AutoriseModifEvtEnCours = value;}
		}

        public Int16 Devise
        {
			get { return m_Devise;}
			set { m_Devise = value;}
		}
        
		public Decimal TauxAssuranceLoc
        {
			get { return m_TauxAssuranceLoc; }
			set { m_TauxAssuranceLoc = value; }
		}

        public Boolean GererUtilisateur
        {
			get { return m_GererUtilisateur;}
			set { m_GererUtilisateur = value;}
		}

        /// <summary>
        /// Returns null until a user is assigned.
        /// </summary>
        public Utilisateur CurrentUtilisateur
        {
			get { return m_CurrentUtilisateur;}
			set { m_CurrentUtilisateur = value;}
		}

        /// <summary>
        /// The setter can replace the constructor's register, including with null.
        /// </summary>
        public UserRegister CurrentUserRegister
        {
			get { return m_CurrentUserRegister;}
			set { m_CurrentUserRegister = value;}
		}
        
		/// <summary>
		/// Returns the list instance itself, so adding to it changes this object's state. It is
		/// null until assigned.
		/// </summary>
		public List<Int32> DisplayedIdtemGroupList
        {
			get { return m_DisplayedIdtemGroupList;}
			set { m_DisplayedIdtemGroupList = value;}
		}

        public Client ClientUserLogiciel
        {
			get { return m_ClientUserLogiciel;}
			set { m_ClientUserLogiciel = value;}
		}

        public GenericItemLibelle GenericItemLibelleParam
        {
            get { return m_GenericItemLibelleParam; }
            set { m_GenericItemLibelleParam = value; }
        }

        public Int16 ModeAffichagePlanningParDefaut
        {
			get { return m_ModeAffichagePlanningParDefaut;}
			set { m_ModeAffichagePlanningParDefaut = value;}
		}

        public Int32 HauteurLigneDefaut
        {
			get { return m_HauteurLigneDefaut;}
			set { m_HauteurLigneDefaut = value;}
		}

        public Int32 NbMoisAAfficher
        {
			get { return m_NbMoisAAfficher;}
			set { m_NbMoisAAfficher = value;}
		}

        public Boolean MettreAjourCGetLogo
        {
			get { return m_MettreAjourCGetLogo;}
			set { m_MettreAjourCGetLogo = value;}
		}

        public String CheminLogo
        {
			get { return m_CheminLogo;}
			set { m_CheminLogo = value;}
		}

        /// <summary>
        /// Returns the stored array reference, so writing to its elements changes the logo held
        /// here.
        /// </summary>
        public Byte[] ImageLogoByte
        {
			get { return m_ImageLogoByte;}
			set { m_ImageLogoByte = value;}
		}

        /// <summary>
        /// This size is stored independently and is not computed from ImageLogoByte.
        /// </summary>
        public Int64 SizeImgLogo
        {
			get { return m_SizeImgLogo;}
			set { m_SizeImgLogo = value;}
		}

        public String CheminConditionGeneral
        {
			get { return m_CheminConditionGeneral;}
			set { m_CheminConditionGeneral = value;}
		}

        /// <summary>
        /// Returns the stored array, like ImageLogoByte.
        /// </summary>
        public Byte[] ImageConditionGeneralByte
        {
			get { return m_ImageConditionGeneralByte;}
			set { m_ImageConditionGeneralByte = value;}
		}

        /// <summary>
        /// The property name differs from its field, m_SizeImgConditionGenerale. Search for both
        /// when tracing uses.
        /// </summary>
        public Int64 SizeImgConditionGeneral
        {
			get { return m_SizeImgConditionGenerale;}
			set { m_SizeImgConditionGenerale = value;}
		}

        /// <summary>
        /// Null until assigned, because the constructor creates no colour set.
        /// </summary>
        public JeuCouleur JeuCouleur
        {
			get { return m_JeuCouleur; }
			set { m_JeuCouleur = value; }
		}

        public String LibelleTarif1
        {
			get { return m_LibelleTarif1;}
			set { m_LibelleTarif1 = value;}
		}

        public String LibelleTarif2
        {
			get { return m_LibelleTarif2;}
			set { m_LibelleTarif2 = value;}
		}

        public String LibelleTarif3
        {
			get { return m_LibelleTarif3;}
			set { m_LibelleTarif3 = value;}
		}

        public Int32 NbPeriodeInJour
        {
			get { return m_NbPeriodeInJour;}
			set { m_NbPeriodeInJour = value;}
		}

        /// <summary>
        /// Returns the stored list instance, null until assigned.
        /// </summary>
        public AgenceList LstAllAgence
        {
			get { return m_LstAllAgence; }
			set { m_LstAllAgence = value; }
		}

        /// <summary>
        /// Unlike the neighbouring properties, this name starts in lower case. It exposes the field
        /// m_lstAllCurrentAgenceItem.
        /// </summary>
        public ItemEmplacementList lstAllCurrentAgenceItem
        {
			get { return m_lstAllCurrentAgenceItem;}
			set { m_lstAllCurrentAgenceItem = value;}
		}

        /// <summary>
        /// Returns the same ItemList instance that was last assigned.
        /// </summary>
        public ItemList LstAllItem
        {
            get
            {
                return m_LstAllItem;
            }
            set
            {
                m_LstAllItem = value;
            }
        }

        /// <summary>
        /// Returns the same ChantierList instance that was last assigned.
        /// </summary>
        public ChantierList LstAllChantier
        {
            get
            {
                return m_LstAllChantier;
            }
            set
            {
                m_LstAllChantier = value;
            }
        }

        public Boolean ChargementAutoInfosEvtSelected
        {
			get { return m_ChargementAutoInfosEvtSelected;}
			set { m_ChargementAutoInfosEvtSelected = value;}
		}

        public Boolean UseLocationLiee
        {
			get { return m_UseLocationLiee;}
			set { m_UseLocationLiee = value;}
		}

        public Boolean UseProlongationAutoLoc
        {
			get { return m_UseProlongationAutoLoc; }
			set { m_UseProlongationAutoLoc = value; }
		}

        public Boolean GererLivraisonLoc
        {
			get { return m_GererLivraisonLoc; }
			set { m_GererLivraisonLoc = value; }
		}

        public Boolean ControleAccessoire
        {
			get { return m_ControleAccessoire; }
			set { m_ControleAccessoire = value; }
		}

        public String FactureTextMentionLegale
        {
			get { return m_FactureTextMentionLegale;}
			set { m_FactureTextMentionLegale = value;}
		}

        public String FactureTextPied
        {
			get { return m_FactureTextPied; }
			set { m_FactureTextPied = value; }
		}

        /// <summary>
        /// The setter can replace the counter created by the constructor.
        /// </summary>
        public CompteurFacture CompteurFacture
        {
			get { return m_CompteurFacture; }
			set { m_CompteurFacture = value; }
		}

        public Boolean AutoriseSuppressionFactureEditee
        {
			get { return m_AutoriseSuppressionFactureEditee; }
			set { m_AutoriseSuppressionFactureEditee = value; }
		}

        public Boolean AutoriseModificationFactureEditee
        {
			get { return m_AutoriseModificationFactureEditee; }
			set { m_AutoriseModificationFactureEditee = value; }
		}

        public Boolean AutoriseModificationFactureIntegree
        {
			get { return m_AutoriseModificationFactureIntegree; }
			set { m_AutoriseModificationFactureIntegree = value; }
		}

        public Boolean AutoriseSuppressionFactureIntegree
        {
			get { return m_AutoriseSuppressionFactureIntegree; }
			set { m_AutoriseSuppressionFactureIntegree = value; }
		}

        /// <summary>
        /// The setter accepts null, which replaces the 07:30 default set by the constructor.
        /// </summary>
        public Nullable<DateTime> HeureDebutLoc
        {
			get { return m_HeureDebutLoc; }
			set { m_HeureDebutLoc = value; }
		}

        /// <summary>
        /// The setter accepts null, which replaces the 18:00 default.
        /// </summary>
        public Nullable<DateTime> HeureFinLoc
        {
			get { return m_HeureFinLoc; }
			set { m_HeureFinLoc = value; }
		}

        /// <summary>
        /// Holds the raw short value, so any Int16 is accepted, even one outside the enum.
        /// </summary>
        public Int16 ModeClassementItem
        {
			get { return m_ModeClassementItem; }
			set { m_ModeClassementItem = value; }
		}

        /// <summary>
        /// False by default, because the constructor does not set it.
        /// </summary>
        public Boolean LimiteA2Decimal
        {
			get { return m_LimiteA2Decimal; }
			set { m_LimiteA2Decimal = value; }
		}

        /// <summary>
        /// False by default, because the constructor does not set it.
        /// </summary>
        public Boolean ShowTelInFacture
        {
			get { return m_ShowTelInFacture; }
			set { m_ShowTelInFacture = value; }
		}

        public Boolean ShowTooltipEvt
        {
			get { return m_ShowTooltipEvt; }
			set { m_ShowTooltipEvt = value; }
		}

        public Boolean ShowPageCG
        {
			get { return m_ShowPageCG; }
			set { m_ShowPageCG = value; }
		}

        public String RemarqueContratLoc
        {
			get { return m_RemarqueContratLoc; }
			set { m_RemarqueContratLoc = value; }
		}

        /// <summary>
        /// Null until assigned.
        /// </summary>
        public String LibelleAssurance
        {
			get { return m_LibelleAssurance; }
			set { m_LibelleAssurance = value; }
		}

        #endregion
    }
}
