/*
 * Holds the data model for drawing and picking cells in a calendar grid. CoordonneeCalendrier
 * records one cell: its rectangle as X/Y start and end values, its date, the ids of the calendar,
 * cell, period, item, event and site it belongs to, and display strings and flags.
 * ParametrageCalendrier gathers the layout measurements, the bounds of the current month and day,
 * and several cell lists that callers fill and read. The list subclasses add linear lookups: the
 * first cell for an event id, and membership tests on (event, item) pairs used to avoid emitting a
 * pair twice. No code here computes geometry or validates values, so keeping fields consistent
 * with each other, such as start not exceeding end, rests with the code that sets them.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
	/// <summary>
	/// Describes one drawn cell. Because of [Serializable], binary serialization writes every
	/// private backing field. DebuggerBrowsable(Never) on each field hides it in the debugger, so
	/// only the properties show.
	/// </summary>
	[Serializable]
	public class CoordonneeCalendrier
	{
		#region Properties


		/// <summary>
		/// Defaults to false and changes only when a caller assigns the property; nothing here
		/// derives it from DateCase.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_PremierJourLoc = false;

		public bool PremierJourLoc
		{
			get { return m_PremierJourLoc; }
			set { m_PremierJourLoc = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_DernierJourLoc = false;

		public bool DernierJourLoc
		{
			get { return m_DernierJourLoc; }
			set { m_DernierJourLoc = value; }
		}

		/// <summary>
		/// Defaults to 0. The property accepts any int with no range check, including negative
		/// values.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_numLigneDoublon = 0;

		public int NumLigneDoublon
		{
			get { return m_numLigneDoublon; }
			set { m_numLigneDoublon = value; }
		}

		/// <summary>
		/// A short, so assigned values must fit in -32768..32767; IdCase and IdPeriodeInJour below
		/// share that range.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private short m_IdCalendrier;

		public short IdCalendrier
		{
			get { return m_IdCalendrier; }
			set { m_IdCalendrier = value; }
		}


		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private short m_IdCase;

		public short IdCase
		{
			get { return m_IdCase; }
			set { m_IdCase = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private short m_IdPeriodeInJour;

		public short IdPeriodeInJour
		{
			get { return m_IdPeriodeInJour; }
			set { m_IdPeriodeInJour = value; }
		}


		/// <summary>
		/// An int left at 0 until set. A cell whose IdItem was never assigned is therefore
		/// indistinguishable from one with item id 0.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdItem;

		public int IdItem
		{
			get { return m_IdItem; }
			set { m_IdItem = value; }
		}

		/// <summary>
		/// The only field GetByIdEvent compares. Its 0 default means an unset cell matches a search
		/// for id 0.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdEvenementCase;

		public int IdEvenementCase
		{
			get { return m_IdEvenementCase; }
			set { m_IdEvenementCase = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdChantier;

		public int IdChantier
		{
			get { return m_IdChantier; }
			set { m_IdChantier = value; }
		}

		/// <summary>
		/// X start of the cell's rectangle. The setter stores the value unchecked, so XDebutCase
		/// greater than XFinCase is accepted as is.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private float m_XDebutCase;

		public float XDebutCase
		{
			get { return m_XDebutCase; }
			set
			{
				m_XDebutCase = value;
				
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private float m_XFinCase;

		public float XFinCase
		{
			get { return m_XFinCase; }
			set
			{
				m_XFinCase = value;
				
			}
		}

		/// <summary>
		/// Y start and end pair with the X pair to form the cell rectangle; all four are floats,
		/// unlike the int selection coordinates in ParametrageCalendrier.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private float m_YDebutCase;

		public float YDebutCase
		{
			get { return m_YDebutCase; }
			set { m_YDebutCase = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private float m_YFinCase;

		public float YFinCase
		{
			get { return m_YFinCase; }
			set { m_YFinCase = value; }
		}

		/// <summary>
		/// Left at DateTime.MinValue until a caller assigns a date.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private DateTime m_DateCase;

		public DateTime DateCase
		{
			get { return m_DateCase; }
			set { m_DateCase = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_CaseSelectionnable;

		public bool CaseSelectionnable
		{
			get { return m_CaseSelectionnable; }
			set { m_CaseSelectionnable = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_CaseEstJourFerie;

		public bool CaseEstJourFerie
		{
			get { return m_CaseEstJourFerie; }
			set { m_CaseEstJourFerie = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_CaseEstNomItem;

		public bool CaseEstNomItem
		{
			get { return m_CaseEstNomItem; }
			set { m_CaseEstNomItem = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_CaseEstCodeChantier;

		public bool CaseEstCodeChantier
		{
			get { return m_CaseEstCodeChantier; }
			set { m_CaseEstCodeChantier = value; }
		}

		/// <summary>
		/// Kept as a string, not a colour type, so any text is accepted; the same holds for the
		/// agency colours below.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_CouleurFondBarreEvent;

		public string CouleurFondBarreEvent
		{
			get { return m_CouleurFondBarreEvent; }
			set { m_CouleurFondBarreEvent = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_LibelleBarreEvent;

		public string LibelleBarreEvent
		{
			get { return m_LibelleBarreEvent; }
			set { m_LibelleBarreEvent = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_PopupInfo;

		public string PopupInfo
		{
			// Falls back to the bar label whenever the popup text is null or empty. Example:
			// PopupInfo = "" and LibelleBarreEvent = "Loc A" makes the getter return "Loc A".
			// Reading after setting null therefore does not give null back, unless the label is
			// null too.
			get
			{
				if (m_PopupInfo != null && m_PopupInfo != "")
				{
					return m_PopupInfo;
				}
				else
				{
					return m_LibelleBarreEvent;
				}
			}
			set { m_PopupInfo = value; }
		}

		/// <summary>
		/// Defaults to 0 and is only ever changed by assignment; no code here counts anything into
		/// it.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_NbLocInCase = 0;

		public int NbLocInCase
		{
			get { return m_NbLocInCase; }
			set { m_NbLocInCase = value; }
		}

		/// <summary>
		/// Start and end agency ids, each paired with the matching colour string below. Both are 0
		/// until set.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdAgenceDebut;

		public int IdAgenceDebut
		{
			get { return m_IdAgenceDebut; }
			set { m_IdAgenceDebut = value; }
		}


		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdAgenceFin;

		public int IdAgenceFin
		{
			get { return m_IdAgenceFin; }
			set { m_IdAgenceFin = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_CouleurAgenceDebut;

		public string CouleurAgenceDebut
		{
			get { return m_CouleurAgenceDebut; }
			set { m_CouleurAgenceDebut = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_CouleurAgenceFin;

		public string CouleurAgenceFin
		{
			get { return m_CouleurAgenceFin; }
			set { m_CouleurAgenceFin = value; }
		}
		#endregion
	}

	/// <summary>
	/// Subclasses List&lt;CoordonneeCalendrier&gt; only to add GetByIdEvent; every other List
	/// behaviour is inherited unchanged.
	/// </summary>
	[Serializable]
	public class CoordonneeCalendrierList : List<CoordonneeCalendrier>
	{
		#region Constructeurs

		public CoordonneeCalendrierList()
		{
		}

		/// <summary>
		/// Copies the sequence's element references into the new list. The cells themselves are
		/// shared with the source, not cloned.
		/// </summary>
		public CoordonneeCalendrierList(IEnumerable<CoordonneeCalendrier> collection)
			: base(collection)
		{
		}

		#endregion

		#region Méthodes

		/// <summary>
		/// retourne le premier element trouvé dont l'id de l'évenement est égal a <paramref name="id"/>.
		/// </summary>
		public CoordonneeCalendrier GetByIdEvent(int id)
		{
			// List.Find scans in index order and returns the first match, or null when nothing
			// matches. Later cells with the same event id are ignored. Searching id 0 also hits
			// any cell whose IdEvenementCase was never set.
			return this.Find(delegate(CoordonneeCalendrier it) { return it.IdEvenementCase == id; });
		}
		#endregion
	}


	/// <summary>
	/// Pairs an event id with an item id as public fields rather than properties. Unlike the other
	/// types here it has no [Serializable] attribute.
	/// </summary>
	public class CoupleEvtItemEnDoubleInPlanning
	{
		#region Properties

		public int IdItem;
		public int IdEvt;

		#endregion

		#region Constructeur

		/// <summary>
		/// Constructeur sans paramètre
		/// </summary>
		public CoupleEvtItemEnDoubleInPlanning() { }


		/// <summary>
		/// Constructeur avec paramètre
		/// </summary>
		/// <param name="evt">id de l'évenement</param>
		/// <param name="it">id de l'item associé à l'évenement</param>
		public CoupleEvtItemEnDoubleInPlanning(int evt, int it)
		{
			// The constructor takes the event first and the item second. EvtDejaInLigneDoublon's
			// constructor takes them in the opposite order, so callers must check which one they
			// use.
			IdEvt = evt;
			IdItem = it;
		}

		#endregion
	}

	/// <summary>
	/// Collection of (event, item) pairs. It allows duplicate pairs; IsCoupleDejaPresent is what
	/// callers can use to test before adding.
	/// </summary>
	public class CoupleEvtItemEnDoubleInPlanningList : List<CoupleEvtItemEnDoubleInPlanning>
	{
		#region Constructeurs

		public CoupleEvtItemEnDoubleInPlanningList() { }

		public CoupleEvtItemEnDoubleInPlanningList(IEnumerable<CoupleEvtItemEnDoubleInPlanning> collection)
			: base(collection)
		{
		}
		#endregion

		#region Méthodes

		/// <summary>
		/// Permet de savoir si l'item/evenement est déjà présent dans la liste
		/// </summary>
		/// <param name="_idEvt">Id de l'évenement à rechercher</param>
		/// <param name="_idItem">Id de l'item à rechercher</param>
		/// <returns>Retourne un bool si le couple a déjà été trouvé ou non</returns>
		public bool IsCoupleDejaPresent(int _idEvt, int _idItem)
		{
			// Stays false on an empty list.
			bool trouve = false;
			// Walks the whole list without stopping at a match, so the cost is always O(n). The
			// result is true if any element matches. Example: with pairs (5,9) and (5,3), calling
			// with (5,3) returns true and calling with (9,5) returns false, because the arguments
			// are event first, then item.
			foreach (CoupleEvtItemEnDoubleInPlanning x in this)
			{
				if (x.IdEvt == _idEvt && x.IdItem == _idItem)
				{
					trouve = true;
				}
			}

			return trouve;
		}
		
		#endregion
	}


	/// <summary>
	/// Marks an (item, event) pair already placed on a duplicate row. IdCase and IdPeriodeInJour
	/// are int here but short in CoordonneeCalendrier, so copying them back into a cell needs a
	/// cast.
	/// </summary>
	[Serializable]
	public class EvtDejaInLigneDoublon
	{

		#region Propriétés

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_idEvt;

		public int IdEvt
		{
			get { return m_idEvt; }
			set { m_idEvt = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdItem;

		public int IdItem
		{
			get { return m_IdItem; }
			set { m_IdItem = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdCase;

		public int IdCase
		{
			get { return m_IdCase; }
			set { m_IdCase = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdPeriodeInJour;

		public int IdPeriodeInJour
		{
			get { return m_IdPeriodeInJour; }
			set { m_IdPeriodeInJour = value; }
		}

		#endregion

		/// <summary>
		/// Item comes first and event second; IdCase and IdPeriodeInJour stay 0 unless set
		/// afterwards. There is no parameterless constructor, so deserializers that need one cannot
		/// build this type.
		/// </summary>
		public EvtDejaInLigneDoublon(int _it, int _evt)
		{
			m_idEvt = _evt;
			m_IdItem = _it;
		}

	}


	[Serializable]
	public class EvtDejaInLigneDoublonList : List<EvtDejaInLigneDoublon>
	{
		#region Constructeurs

		public EvtDejaInLigneDoublonList() { }

		public EvtDejaInLigneDoublonList(IEnumerable<EvtDejaInLigneDoublon> collection)
			: base(collection)
		{
		}
		#endregion

		#region Méthodes

		/// <summary>
		/// La méthode renvoi un booléen.
		/// Cette méthode sert à dire si l'item/evenement est déjà présent dans la liste pour éviter de le ressortir.
		/// </summary>
		/// <param name="_idItem"></param>
		/// <param name="_idEvt"></param>
		/// <returns></returns>
		public bool GetPresenceDoublonInList(int _idItem, int _idEvt)
		{
			// Returns false immediately for an empty list. The loop below would give the same
			// answer, so this check only skips the enumerator.
			if (Count > 0)
			{
				foreach (EvtDejaInLigneDoublon x in this)
				{
					// Only the item and event ids are compared. Two entries that differ only in
					// IdCase or IdPeriodeInJour count as the same pair. The first match returns at
					// once, unlike IsCoupleDejaPresent. Argument order here is item, then event.
					if (x.IdItem == _idItem && x.IdEvt == _idEvt)
					{
						return true; 
					}
				}
			}


			return false;
		}
		

		#endregion
	}

	/// <summary>
	/// Holds the layout settings and working state for one calendar render: margins, cell and row
	/// sizes, image size, month and day bounds, and the cell lists filled while drawing and
	/// selecting.
	/// </summary>
	[Serializable]
	public class ParametrageCalendrier
	{
		#region Properties

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private short m_IdCalendrier;

		public short IdCalendrier
		{
			get { return m_IdCalendrier; }
			set { m_IdCalendrier = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private float m_MargeX;

		public float MargeX
		{
			get { return m_MargeX; }
			set { m_MargeX = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private float m_MargeY;

		public float MargeY
		{
			get { return m_MargeY; }
			set { m_MargeY = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private float m_LargeurCaseJour;

		public float LargeurCaseJour
		{
			get { return m_LargeurCaseJour; }
			set { m_LargeurCaseJour = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private float m_LargeurCaseItem;

		public float LargeurCaseItem
		{
			get { return m_LargeurCaseItem; }
			set { m_LargeurCaseItem = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private float m_HauteurLigne;

		public float HauteurLigne
		{
			get { return m_HauteurLigne; }
			set { m_HauteurLigne = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_LargeurImgCalendrier;

		public int LargeurImgCalendrier
		{
			get { return m_LargeurImgCalendrier; }
			set { m_LargeurImgCalendrier = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_HauteurImgCalendrier;

		public int HauteurImgCalendrier
		{
			get { return m_HauteurImgCalendrier; }
			set { m_HauteurImgCalendrier = value; }
		}

		/// <summary>
		/// Starts as an empty list, so reading it is null-free until someone assigns null. The
		/// setter swaps the reference, so code still holding the previous list no longer sees
		/// updates.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private List<CoordonneeCalendrier> m_CoordonneeList = new List<CoordonneeCalendrier>();

		public List<CoordonneeCalendrier> CoordonneeList
		{
			get { return m_CoordonneeList; }
			set { m_CoordonneeList = value; }
		}

		/// <summary>
		/// Same initialisation and replacement rules as CoordonneeList. This list is separate, so
		/// adding a cell here does not add it to CoordonneeList.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private List<CoordonneeCalendrier> m_lstCoordonneeTmp = new List<CoordonneeCalendrier>();

		public List<CoordonneeCalendrier> lstCoordonneeTmp
		{
			get { return m_lstCoordonneeTmp; }
			set { m_lstCoordonneeTmp = value; }
		}

		/// <summary>
		/// The selected cells are kept as references. A cell in both this list and CoordonneeList
		/// is the same object, and changing one changes the other.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private List<CoordonneeCalendrier> m_ListCaseSelected = new List<CoordonneeCalendrier>();

		public List<CoordonneeCalendrier> ListCaseSelected
		{
			get { return m_ListCaseSelected; }
			set { m_ListCaseSelected = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private short m_MoisCourant;

		public short MoisCourant
		{
			get { return m_MoisCourant; }
			set { m_MoisCourant = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_AnneeCourante;

		public int AnneeCourante
		{
			get { return m_AnneeCourante; }
			set { m_AnneeCourante = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private short m_NbJourDansMois;

		public short NbJourDansMois
		{
			get { return m_NbJourDansMois; }
			set { m_NbJourDansMois = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private DateTime m_PremierJourDuMois;

		public DateTime PremierJourDuMois
		{
			get { return m_PremierJourDuMois; }
			set { m_PremierJourDuMois = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private DateTime m_DernierJourDuMois;

		public DateTime DernierJourDuMois
		{
			get { return m_DernierJourDuMois; }
			set { m_DernierJourDuMois = value; }
		}

		/// <summary>
		/// Unlike the cell lists, ItemList and LocationList start as null. Iterating them before a
		/// caller assigns a list throws NullReferenceException.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private List<Item> m_ItemList;

		public List<Item> ItemList
		{
			get { return m_ItemList; }
			set { m_ItemList = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private List<Location> m_LocationList;

		public List<Location> LocationList
		{
			get { return m_LocationList; }
			set { m_LocationList = value; }
		}

		/// <summary>
		/// Typed as CoordonneeCalendrierList rather than List, so GetByIdEvent can be called on it
		/// directly.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private CoordonneeCalendrierList m_LstCaseDeLaLocSelected = new CoordonneeCalendrierList();

		public CoordonneeCalendrierList LstCaseDeLaLocSelected
		{
			get { return m_LstCaseDeLaLocSelected; }
			set { m_LstCaseDeLaLocSelected = value; }
		}

		/// <summary>
		/// Maps int keys to int values. Add throws on a duplicate key, while the indexer setter
		/// overwrites the value silently.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private Dictionary<int, int> m_DictionnaryDoublonItemInSameDay = new Dictionary<int, int>();

		public Dictionary<int, int> DictionnaryDoublonItemInSameDay
		{
			get { return m_DictionnaryDoublonItemInSameDay; }
			set { m_DictionnaryDoublonItemInSameDay = value; }
		}

		/// <summary>
		/// Defaults to 0. It is a plain counter that nothing here increments or resets, so callers
		/// must reset it between renders themselves.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_NbLigneSuppCauseDoublonLoc = 0;

		public int NbLigneSuppCauseDoublonLoc
		{
			get { return m_NbLigneSuppCauseDoublonLoc; }
			set { m_NbLigneSuppCauseDoublonLoc = value; }
		}

		/// <summary>
		/// Starts empty; GetPresenceDoublonInList on it returns false until entries are added.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private EvtDejaInLigneDoublonList m_LstEvtDejaInLigneDoublon = new EvtDejaInLigneDoublonList();

		public EvtDejaInLigneDoublonList LstEvtDejaInLigneDoublon
		{
			get { return m_LstEvtDejaInLigneDoublon; }
			set { m_LstEvtDejaInLigneDoublon = value; }
		}

		/// <summary>
		/// The selection corners are ints while cell coordinates are floats. Comparing them
		/// promotes the int to float, so no precision is lost at normal screen sizes.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_XDebutSelection;

		public int XDebutSelection
		{
			get { return m_XDebutSelection; }
			set { m_XDebutSelection = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_YDebutSelection;

		public int YDebutSelection
		{
			get { return m_YDebutSelection; }
			set { m_YDebutSelection = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_XFinSelection;

		public int XFinSelection
		{
			get { return m_XFinSelection; }
			set { m_XFinSelection = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_YFinSelection;

		public int YFinSelection
		{
			get { return m_YFinSelection; }
			set { m_YFinSelection = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private float m_LargeurTotalCalendrier;

		public float LargeurTotalCalendrier
		{
			get { return m_LargeurTotalCalendrier; }
			set { m_LargeurTotalCalendrier = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private float m_HauteurLigneNomMois;

		public float HauteurLigneNomMois
		{
			get { return m_HauteurLigneNomMois; }
			set { m_HauteurLigneNomMois = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private float m_LargeurLigneNomMois;

		public float LargeurLigneNomMois
		{
			get { return m_LargeurLigneNomMois; }
			set { m_LargeurLigneNomMois = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private float m_HauteurLignejourSemaine;

		public float HauteurLignejourSemaine
		{
			get { return m_HauteurLignejourSemaine; }
			set { m_HauteurLignejourSemaine = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_NomMoisCourant;

		public string NomMoisCourant
		{
			get { return m_NomMoisCourant; }
			set { m_NomMoisCourant = value; }
		}

		/// <summary>
		/// This field has no DebuggerBrowsable attribute, so it shows in the debugger next to its
		/// property; the same applies to m_YFinCalendrier.
		/// </summary>
		private float m_XFinCalendrier = 0;

		public float XFinCalendrier
		{
			get { return m_XFinCalendrier; }
			set { m_XFinCalendrier = value; }
		}

		private float m_YFinCalendrier = 0;

		public float YFinCalendrier
		{
			get { return m_YFinCalendrier; }
			set { m_YFinCalendrier = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_HauteurTotalChantier;

		public int HauteurTotalChantier
		{
			get { return m_HauteurTotalChantier; }
			set { m_HauteurTotalChantier = value; }
		}

		/// <summary>
		/// A short, like MoisCourant and NbJourDansMois, while AnneeCourante is an int.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private short m_JourCourant;

		public short JourCourant
		{
			get { return m_JourCourant; }
			set { m_JourCourant = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private short m_NbHeureDansJour;

		public short NbHeureDansJour
		{
			get { return m_NbHeureDansJour; }
			set { m_NbHeureDansJour = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private float m_HauteurLigneHeureJour;

		public float HauteurLigneHeureJour
		{
			get { return m_HauteurLigneHeureJour; }
			set { m_HauteurLigneHeureJour = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private float m_HauteurLigneNomJour;

		public float HauteurLigneNomJour
		{
			get { return m_HauteurLigneNomJour; }
			set { m_HauteurLigneNomJour = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private float m_LargeurLigneNomJour;

		public float LargeurLigneNomJour
		{
			get { return m_LargeurLigneNomJour; }
			set { m_LargeurLigneNomJour = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private float m_LargeurCaseHeure;

		public float LargeurCaseHeure
		{
			get { return m_LargeurCaseHeure; }
			set { m_LargeurCaseHeure = value; }
		}
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_AmplitudeMinuteCase;

		public int AmplitudeMinuteCase
		{
			get { return m_AmplitudeMinuteCase; }
			set { m_AmplitudeMinuteCase = value; }
		}

		/// <summary>
		/// The first and last hour are stored as full DateTime values, so their date part is
		/// whatever the caller supplied along with the time.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private DateTime m_PremiereHeureCalendrier;

		public DateTime PremiereHeureCalendrier
		{
			get { return m_PremiereHeureCalendrier; }
			set { m_PremiereHeureCalendrier = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private DateTime m_DerniereHeureCalendrier;

		public DateTime DerniereHeureCalendrier
		{
			get { return m_DerniereHeureCalendrier; }
			set { m_DerniereHeureCalendrier = value; }
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private float m_LargeurPeriodeInJour;

		public float LargeurPeriodeInJour
		{
			get { return m_LargeurPeriodeInJour; }
			set { m_LargeurPeriodeInJour = value; }
		}

		/// <summary>
		/// Defaults to 0, the same default as an unset cell's IdChantier, so a filter on 0 would
		/// match both.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdChantier = 0;

		public int IdChantier
		{
			get { return m_IdChantier; }
			set { m_IdChantier = value; }
		}
		#endregion
	}
}
