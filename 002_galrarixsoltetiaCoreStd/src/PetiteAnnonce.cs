/*
 * Carries the data of one classified ad: texts, dates, location, category ids, contact fields, a
 * main price, a grid of fifteen Prix_ fields (five periods by three seasons) and two attached
 * collections. A filter type records which of three ids a search should restrict on, and a list
 * type adds lookup by IdAnnonce. An instance is filled either property by property after the
 * parameterless constructor, or in one step through the long constructor. The long constructor
 * leaves the price grid, IdPays and both collections at their defaults. The filter in this file
 * treats any non-null id, including zero, as a restriction.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using Newtonsoft.Json;
using System.Data.SqlClient;

namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// A mutable data holder with no validation. Any property accepts any value, and value-type
    /// fields start at 0, false or DateTime.MinValue until they are assigned.
    /// </summary>
    public class PetiteAnnonce
    {
        #region Declaration
        /// <summary>
        /// Initialized here, so a new instance never starts without an image list. The setter can
        /// still replace it.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        ImageStoredList m_lstImage = new ImageStoredList();

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        int m_IdAnnonce = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Titre;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_TexteCourt;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_TexteLong;
        /// <summary>
        /// Both dates stay at DateTime.MinValue unless they are assigned, since neither has an
        /// initializer and the parameterless constructor sets nothing.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        DateTime m_DateCreation;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        DateTime m_DateModif;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_Publier = false;
        /// <summary>
        /// Unlike its neighbours, m_IdPays has no explicit initializer, but as a short field it
        /// still starts at 0. The long constructor has no parameter for it either, so it stays 0
        /// there too.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        short m_IdPays;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        short m_IdDepartement = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_NomDepartement;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_CodePostal;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        int m_IdVille = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_NomVille;
        /// <summary>
        /// These are the same short type as SousCategorieAnnonce.IdCat and IdSousCat, so values
        /// pass between them without a cast.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        short m_IdCategorie = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        short m_IdSousCategorie = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        int m_IdAnnonceur = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        short m_TypeAnnonce = 0;
        /// <summary>
        /// Only PrixPrincipal is set by the long constructor, from its _prix argument. The
        /// per-period Prix_ fields below are not among that constructor's parameters.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        decimal m_PrixPrincipal;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Pseudo;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Password;
        /// <summary>
        /// Defaults to false and is set by the long constructor from _estPro.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_EstProfessionnel = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Email;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Tel;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_UrlAnnonce;
        /// <summary>
        /// Ints like ItemPropertyAnnonce.IdItem and IdUserRegister, and both default to 0 like
        /// them.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        int m_IdItemLoca = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        int m_IdUserRegisterLoca = 0;
        /// <summary>
        /// This class never increments the counter. It only stores the value it is given.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        int m_CompteurVisite = 0;
        /// <summary>
        /// Created eagerly, so LstItemPropertyAnnonce is non-null on a new instance. The getter
        /// hands back this same list object, so Add or Remove on the returned list changes this
        /// ad's own collection.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        ItemPropertyAnnonceList m_LstItemPropertyAnnonce = new ItemPropertyAnnonceList();
        /// <summary>
        /// Fifteen decimals: five periods (Heure, Jour, Weekend, Semaine, Mois) times three
        /// suffixes (BasseSaison, MoyenneSaison, HauteSaison). Each defaults to 0m and is assigned
        /// only through its property.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        decimal m_Prix_Heure_BasseSaison;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        decimal m_Prix_Heure_MoyenneSaison;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        decimal m_Prix_Heure_HauteSaison;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        decimal m_Prix_Jour_BasseSaison;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        decimal m_Prix_Jour_MoyenneSaison;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        decimal m_Prix_Jour_HauteSaison;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        decimal m_Prix_Weekend_BasseSaison;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        decimal m_Prix_Weekend_MoyenneSaison;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        decimal m_Prix_Weekend_HauteSaison;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        decimal m_Prix_Semaine_BasseSaison;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        decimal m_Prix_Semaine_MoyenneSaison;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        decimal m_Prix_Semaine_HauteSaison;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        decimal m_Prix_Mois_BasseSaison;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        decimal m_Prix_Mois_MoyenneSaison;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        decimal m_Prix_Mois_HauteSaison;

        /// <summary>
        /// Both strings stay null unless they are set. The long constructor takes them as its last
        /// two arguments.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_DevisePrix;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_EntetePrix;

        #endregion

        #region Propriété 
        public ImageStoredList lstImage
        {
            get { return m_lstImage; }
            set { m_lstImage = value; }
        }
        public int IdAnnonce
        {
            get { return m_IdAnnonce; }
            set { m_IdAnnonce = value; }
        }
        public string Titre
        {
            get { return m_Titre; }
            set { m_Titre = value; }
        }
        public string TexteCourt
        {
            get { return m_TexteCourt; }
            set { m_TexteCourt = value; }
        }
        public string TexteLong
        {
            get { return m_TexteLong; }
            set { m_TexteLong = value; }
        }
        public DateTime DateCreation
        {
            get { return m_DateCreation; }
            set { m_DateCreation = value; }
        }
        public DateTime DateModif
        {
            get { return m_DateModif; }
            set { m_DateModif = value; }
        }
        public bool Publier
        {
            get { return m_Publier; }
            set { m_Publier = value; }
        }
        public short IdPays
        {
            get { return m_IdPays; }
            set { m_IdPays = value; }
        }
        public short IdDepartement
        {
            get { return m_IdDepartement; }
            set { m_IdDepartement = value; }
        }
        public string NomDepartement
        {
            get { return m_NomDepartement; }
            set { m_NomDepartement = value; }
        }
        public string CodePostal
        {
            get { return m_CodePostal; }
            set { m_CodePostal = value; }
        }
        public int IdVille
        {
            get { return m_IdVille; }
            set { m_IdVille = value; }
        }
        public string NomVille
        {
            get { return m_NomVille; }
            set { m_NomVille = value; }
        }
        public short IdCategorie
        {
            get { return m_IdCategorie; }
            set { m_IdCategorie = value; }
        }
        public short IdSousCategorie
        {
            get { return m_IdSousCategorie; }
            set { m_IdSousCategorie = value; }
        }
        public int IdAnnonceur
        {
            get { return m_IdAnnonceur; }
            set { m_IdAnnonceur = value; }
        }
        public short TypeAnnonce
        {
            get { return m_TypeAnnonce; }
            set { m_TypeAnnonce = value; }
        }

        public decimal PrixPrincipal
        {
            get { return m_PrixPrincipal; }
            set { m_PrixPrincipal = value; }
        }
        public string Pseudo
        {
            get { return m_Pseudo; }
            set { m_Pseudo = value; }
        }
        public string Password
        {
            get { return m_Password; }
            set { m_Password = value; }
        }
        public bool EstProfessionnel
        {
            get { return m_EstProfessionnel; }
            set { m_EstProfessionnel = value; }
        }
        public string Email
        {
            get { return m_Email; }
            set { m_Email = value; }
        }
        public string Tel
        {
            get { return m_Tel; }
            set { m_Tel = value; }
        }
        public string UrlAnnonce
        {
            get { return m_UrlAnnonce; }
            set { m_UrlAnnonce = value; }
        }
        public int IdItemLoca
        {
            get { return m_IdItemLoca; }
            set { m_IdItemLoca = value; }
        }
        public int IdUserRegisterLoca
        {
            get { return m_IdUserRegisterLoca; }
            set { m_IdUserRegisterLoca = value; }
        }
        public int CompteurVisite
        {
            get { return m_CompteurVisite; }
            set { m_CompteurVisite = value; }
        }
        /// <summary>
        /// The setter replaces the whole list. Assigning null makes later reads return null, so
        /// code that enumerates the result has to allow for that.
        /// </summary>
        public ItemPropertyAnnonceList LstItemPropertyAnnonce
        {
            get { return m_LstItemPropertyAnnonce; }
            set { m_LstItemPropertyAnnonce = value; }
        }
        public decimal Prix_Heure_BasseSaison
        {
            get { return m_Prix_Heure_BasseSaison; }
            set { m_Prix_Heure_BasseSaison = value; }
        }
        public decimal Prix_Heure_MoyenneSaison
        {
            get { return m_Prix_Heure_MoyenneSaison; }
            set { m_Prix_Heure_MoyenneSaison = value; }
        }
        public decimal Prix_Heure_HauteSaison
        {
            get { return m_Prix_Heure_HauteSaison; }
            set { m_Prix_Heure_HauteSaison = value; }
        }
        public decimal Prix_Jour_BasseSaison
        {
            get { return m_Prix_Jour_BasseSaison; }
            set { m_Prix_Jour_BasseSaison = value; }
        }
        public decimal Prix_Jour_MoyenneSaison
        {
            get { return m_Prix_Jour_MoyenneSaison; }
            set { m_Prix_Jour_MoyenneSaison = value; }
        }
        public decimal Prix_Jour_HauteSaison
        {
            get { return m_Prix_Jour_HauteSaison; }
            set { m_Prix_Jour_HauteSaison = value; }
        }
        public decimal Prix_Weekend_BasseSaison
        {
            get { return m_Prix_Weekend_BasseSaison; }
            set { m_Prix_Weekend_BasseSaison = value; }
        }
        public decimal Prix_Weekend_MoyenneSaison
        {
            get { return m_Prix_Weekend_MoyenneSaison; }
            set { m_Prix_Weekend_MoyenneSaison = value; }
        }
        public decimal Prix_Weekend_HauteSaison
        {
            get { return m_Prix_Weekend_HauteSaison; }
            set { m_Prix_Weekend_HauteSaison = value; }
        }
        public decimal Prix_Semaine_BasseSaison
        {
            get { return m_Prix_Semaine_BasseSaison; }
            set { m_Prix_Semaine_BasseSaison = value; }
        }
        public decimal Prix_Semaine_MoyenneSaison
        {
            get { return m_Prix_Semaine_MoyenneSaison; }
            set { m_Prix_Semaine_MoyenneSaison = value; }
        }
        public decimal Prix_Semaine_HauteSaison
        {
            get { return m_Prix_Semaine_HauteSaison; }
            set { m_Prix_Semaine_HauteSaison = value; }
        }
        public decimal Prix_Mois_BasseSaison
        {
            get { return m_Prix_Mois_BasseSaison; }
            set { m_Prix_Mois_BasseSaison = value; }
        }
        public decimal Prix_Mois_MoyenneSaison
        {
            get { return m_Prix_Mois_MoyenneSaison; }
            set { m_Prix_Mois_MoyenneSaison = value; }
        }
        public decimal Prix_Mois_HauteSaison
        {
            get { return m_Prix_Mois_HauteSaison; }
            set { m_Prix_Mois_HauteSaison = value; }
        }
        public string DevisePrix
        {
            get { return m_DevisePrix; }
            set { m_DevisePrix = value; }
        }
        public string EntetePrix
        {
            get { return m_EntetePrix; }
            set { m_EntetePrix = value; }
        }

        #endregion

        #region Constructeur

        /// <summary>
        /// Gives an ad whose two collections already exist and whose other fields are 0, false,
        /// null or DateTime.MinValue.
        /// </summary>
        public PetiteAnnonce()
        {

        }
        /// <summary>
        /// Copies each argument into the matching property. IdPays, the fifteen Prix_ fields,
        /// lstImage and LstItemPropertyAnnonce are not parameters, so they keep their defaults and
        /// must be set afterwards if needed. Positional callers must follow this exact sequence,
        /// including _password after _urlAnnonce. Several neighbouring parameters share a type,
        /// such as _idItemLoca and _idUserRegisterLoca (both int), so swapping two of them still
        /// compiles.
        /// </summary>
        public PetiteAnnonce(int _id, string _titre, string _texteCourt, string _texteLong, DateTime _DateCreation, DateTime _DateModif, bool _publier, short _idDepartement, string _nomDepartement, string _codePostal, int _idVille, string _nomVille, short _idCategorie, short _IdSousCategorie, int _IdAnnonceur, short _TypeAnnonce, decimal _prix, string _pseudo, bool _estPro, string _email, string _tel, int _idItemLoca, int _idUserRegisterLoca, string _urlAnnonce, string _password, int _compteurVisite, string _DevisePrix, string _EntetePrix)
        {
            IdAnnonce = _id;
            Titre = _titre;
            TexteCourt = _texteCourt;
            TexteLong = _texteLong;
            DateCreation = _DateCreation;
            DateModif = _DateModif;
            Publier = _publier;
            IdDepartement = _idDepartement;
            NomDepartement = _nomDepartement;
            CodePostal = _codePostal;
            IdVille = _idVille;
            NomVille = _nomVille;
            IdCategorie = _idCategorie;
            IdSousCategorie = _IdSousCategorie;
            IdAnnonceur = _IdAnnonceur;
            TypeAnnonce = _TypeAnnonce;
            // _prix goes only into PrixPrincipal, not into any of the seasonal prices.
            PrixPrincipal = _prix;

            Pseudo = _pseudo;
            EstProfessionnel = _estPro;
            Email = _email;
            Tel = _tel;
            IdItemLoca = _idItemLoca;
            IdUserRegisterLoca = _idUserRegisterLoca;
            UrlAnnonce = _urlAnnonce;
            Password = _password;
            CompteurVisite = _compteurVisite;
            DevisePrix = _DevisePrix;
            EntetePrix = _EntetePrix;
        }

        #endregion

    }

    /// <summary>
    /// Unlike ItemPropertyAnnonceFiltre, a set id here counts as a restriction even when it is 0 or
    /// negative. Only null means unrestricted.
    /// </summary>
    public class PetiteAnnonceFiltre
    {
        #region Déclaration

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? m_IdAnnonce;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? m_IdUserRegister;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? m_IdItem;

        #endregion

        #region Propriété

        public int? IdAnnonce
        {
            get { return m_IdAnnonce; }
            set { m_IdAnnonce = value; }
        }
        public int? IdUserRegister
        {
            get { return m_IdUserRegister; }
            set { m_IdUserRegister = value; }
        }
        public int? IdItem
        {
            get { return m_IdItem; }
            set { m_IdItem = value; }
        }
        #endregion

        #region Constructeurs

        /// <summary>
        /// All three ids start as null, so HasRestriction returns false until a caller sets one.
        /// </summary>
        public PetiteAnnonceFiltre()
        {
            IdAnnonce = null;
            IdItem = null;
            IdUserRegister = null;
        }

        #endregion

        #region Méthodes

        /// <summary>
        /// Puts the filter back in its constructed state, so the same instance can be used for
        /// another search.
        /// </summary>
        public void ResetFiltre()
        {
            IdAnnonce = null;
            IdItem = null;
            IdUserRegister = null;
        }

        /// <summary>
        /// True if any of the three ids is non-null. For example, IdItem = 0 with the others null
        /// gives true here, whereas the same value in ItemPropertyAnnonceFiltre gives false.
        /// </summary>
        public bool HasRestriction()
        {
            return HasRestrictionByIdAnnonce() || HasRestrictionByIdItem() || HasRestrictionByIdUserRegister();
        }
        /// <summary>
        /// Checks only that a value is present, not its range.
        /// </summary>
        public bool HasRestrictionByIdAnnonce()
        {
            return (m_IdAnnonce != null);
        }
        public bool HasRestrictionByIdItem()
        {
            return (m_IdItem != null);
        }
        public bool HasRestrictionByIdUserRegister()
        {
            return (m_IdUserRegister != null);
        }
        #endregion
    }

    /// <summary>
    /// Behaves like List&lt;PetiteAnnonce&gt; with one extra lookup. The second constructor copies
    /// the element references from collection into a new list, so both hold the same ad objects.
    /// </summary>
    public class PetiteAnnonceList : List<PetiteAnnonce>
    {
        #region Constructeurs

        public PetiteAnnonceList()
            : base()
        {

        }

        public PetiteAnnonceList(IEnumerable<PetiteAnnonce> collection) :
            base(collection)
        {
        }

        #endregion

        #region Méthodes

        /// <summary>
        /// Returns the first ad with that IdAnnonce, or null when none matches.
        /// </summary>
        public PetiteAnnonce GetById(int id)
        {
            // A linear scan through List<T>.Find, so its cost grows with Count. With duplicate
            // IdAnnonce values the earliest one wins, and id 0 matches any ad whose IdAnnonce was
            // never set.
            return this.Find(it => it.IdAnnonce == id);
        }

        #endregion

    }
}
