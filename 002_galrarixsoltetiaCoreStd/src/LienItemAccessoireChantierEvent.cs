/*
 * Carries an item-accessory link tied to one planning event and worksite, with rental quantities
 * for the item and the accessory and the linked Chantier and Agence objects. Unlike the step-level
 * variant, it has no travel-step id and no list type.
 */
using galrarix.soltetia.CoreStd;
using Newtonsoft.Json;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd {
    public class LienItemAccessoireChantierEvent {
        /// <summary>
        /// The id fields have no initializer, so they hold the int default 0 until assigned.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdLien;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdItem;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdAccessoire;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdEvenement;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdChantier;

        /// <summary>
        /// The quantities default to 1, so an unset quantity still counts one unit.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_QtyItemLouerInEvt = 1;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_QtyAccessoireLouerInEvt = 1;
        /// <summary>
        /// Chantier and Agence are created eagerly, so reading them never returns null unless a
        /// caller has set null.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Chantier m_Chantier = new Chantier();
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Agence m_Agence = new Agence();

        public int IdLien {
            get => m_IdLien;

            set => m_IdLien = value;
        }
        public int IdItem {
            get => m_IdItem;
            set => m_IdItem = value;
        }
        public int IdAccessoire {
            get => m_IdAccessoire;
            set => m_IdAccessoire = value;
        }
        public int IdEvenement {
            get => m_IdEvenement;
            set => m_IdEvenement = value;
        }
        public int IdChantier {
            get => m_IdChantier;
            set => m_IdChantier = value;
        }
        public int QtyItemLouerInEvt {
            get => m_QtyItemLouerInEvt;
            set => m_QtyItemLouerInEvt = value;
        }
        public int QtyAccessoireLouerInEvt {
            get => m_QtyAccessoireLouerInEvt;
            set => m_QtyAccessoireLouerInEvt = value;
        }
        public Chantier Chantier {
            get => m_Chantier;

            set => m_Chantier = value;
        }
        public Agence Agence {
            get => m_Agence;

            set => m_Agence = value;
        }

    }
}
