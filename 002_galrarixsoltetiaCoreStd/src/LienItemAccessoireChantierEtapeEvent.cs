/*
 * Describes an item-accessory link placed on a worksite within a planning event and a travel step.
 * It carries per-event rental quantities and the worksite and agency objects, and comes with a
 * list type offering two filters. Both filters build a new list of the same type, keeping in
 * source order each link whose event id, or step id, appears in the given id list. A null or empty
 * id list yields an empty result, not every link. The filtered list shares its link objects with
 * the source.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using Newtonsoft.Json;

namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Lien Item <-> Accessoire qui est sur un chantier du planning -> donc dans un événement planning
    /// </summary>
    public class LienItemAccessoireChantierEtapeEvent
    {
        #region members

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdLien = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdItem = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdAccessoire = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdEvenement = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdTravelEtape = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdChantier = 0;
        /// <summary>
        /// Both rental quantities default to 1, so a link created without setting them counts one
        /// item and one accessory.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_QtyItemLouerInEvt = 1;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_QtyAccessoireLouerInEvt = 1;

        /// <summary>
        /// Chantier and Agence start as new empty objects, so they stay non-null until a caller
        /// assigns null, and code reading their members can rely on that.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Chantier m_Chantier = new Chantier();

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Agence m_Agence = new Agence();

        #endregion

        #region properties

        public int IdLien
        {
            get { return m_IdLien; }
            set { m_IdLien = value; }
        }
        public int IdItem
        {
            get { return m_IdItem; }
            set { m_IdItem = value; }
        }
        public int IdAccessoire
        {
            get { return m_IdAccessoire; }
            set { m_IdAccessoire = value; }
        }
        public int IdEvenement
        {
            get { return m_IdEvenement; }
            set { m_IdEvenement = value; }
        }
        public int IdTravelEtape
        {
            get { return m_IdTravelEtape; }
            set { m_IdTravelEtape = value; }
        }
        public int IdChantier
        {
            get { return m_IdChantier; }
            set { m_IdChantier = value; }
        }
        public int QtyItemLouerInEvt
        {
            get { return m_QtyItemLouerInEvt; }
            set { m_QtyItemLouerInEvt = value; }
        }
        public int QtyAccessoireLouerInEvt
        {
            get { return m_QtyAccessoireLouerInEvt; }
            set { m_QtyAccessoireLouerInEvt = value; }
        }
        public Chantier Chantier
        {
            get { return m_Chantier; }
            set { m_Chantier = value; }
        }
        public Agence Agence
        {
            get { return m_Agence; }
            set { m_Agence = value; }
        }
        #endregion
    }
    public class LienItemAccessoireChantierEventEtapeList : List<LienItemAccessoireChantierEtapeEvent>
    {
        public LienItemAccessoireChantierEventEtapeList() { }
        public LienItemAccessoireChantierEventEtapeList(IEnumerable<LienItemAccessoireChantierEtapeEvent> collection)
            : base(collection)
        {
        }
        /// <summary>
        /// Example: ids {3, 7} over links with IdEvenement 3, 5 and 7 keeps the first and third.
        /// List.Contains is a linear search, so the cost grows with the product of both list sizes.
        /// </summary>
        public LienItemAccessoireChantierEventEtapeList GetByListIdEvt(List<int> _listIdEVt)
        {
            LienItemAccessoireChantierEventEtapeList listFiltre = new LienItemAccessoireChantierEventEtapeList();
            // Null and empty filters both end at the empty listFiltre, never at a copy of all
            // links.
            if (_listIdEVt != null)
            {
                if (_listIdEVt.Count > 0)
                {
                    foreach (LienItemAccessoireChantierEtapeEvent li in this)
                    {
                        if (_listIdEVt.Contains(li.IdEvenement))
                            listFiltre.Add(li);
                    }
                }
            }
            return listFiltre;
        }
        /// <summary>
        /// Same filter as GetByListIdEvt but matched on IdTravelEtape; a link whose step id was
        /// left at the default 0 is kept only when 0 is in the id list.
        /// </summary>
        public LienItemAccessoireChantierEventEtapeList GetByListIdEtape(List<int> _listIdETape)
        {
            LienItemAccessoireChantierEventEtapeList listFiltre = new LienItemAccessoireChantierEventEtapeList();
            if (_listIdETape != null)
            {
                if (_listIdETape.Count > 0)
                {
                    foreach (LienItemAccessoireChantierEtapeEvent li in this)
                    {
                        if (_listIdETape.Contains(li.IdTravelEtape))
                            listFiltre.Add(li);
                    }
                }
            }
            return listFiltre;
        }
    }
}
