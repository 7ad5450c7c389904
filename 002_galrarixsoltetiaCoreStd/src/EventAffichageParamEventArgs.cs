/*
 * Carries a snapshot of display and filter settings to event handlers: ten values fixed by the
 * constructor and exposed through read-only properties, so a handler cannot alter what the raiser
 * sent. Nothing is validated. The three strings may be null or empty exactly as passed, and the
 * integer identifiers keep whatever value the caller chose, including zero or negative numbers.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public class EventAffichageParamEventArgs : EventArgs
    {
        /// <summary>
        /// Each field is assigned once in the constructor and has no setter, so every handler
        /// reading the event sees the same values.
        /// </summary>
        private int m_modeAffichagePlanning;
        private int m_HauteurLigne;
        private Boolean m_AfficherChantier;
        private int m_IdAgence;
        private int m_IdChantier;
        private int m_IdGroupeItem;
        private int m_IdItem;
        private string m_MotCle;
        private string m_Reference;
        private string m_Immatriculation;
        /// <summary>
        /// All ten arguments are positional and several share a type, so they must be passed in the
        /// declared order. Parameter names do not all match the properties they feed: _idGroupeType
        /// fills IdGroupeItem and _immat fills Immatriculation.
        /// </summary>
        public EventAffichageParamEventArgs(int _modeAffichagePlanning
            , int _hauteurLigne
            , Boolean _AfficherChantier
            , int _IdAgence
            , int _IdChantier
            , int _idGroupeType
            , int _idItem
            , string _motCle
            , string _reference
            , string _immat)
        {
            m_modeAffichagePlanning = _modeAffichagePlanning;
            m_HauteurLigne = _hauteurLigne;
            m_AfficherChantier = _AfficherChantier;
            m_IdAgence = _IdAgence;
            m_IdChantier = _IdChantier;
            m_IdGroupeItem = _idGroupeType;
            m_IdItem = _idItem;
            m_MotCle = _motCle;
            m_Reference = _reference;
            m_Immatriculation = _immat;
        }
        public int ModeAffichagePlanning
        {
            get
            {
                return m_modeAffichagePlanning;
            }
        }
        public int HauteurLigne
        {
            get
            {
                return m_HauteurLigne;
            }
        }
        public Boolean AfficherChantier
        {
            get
            {
                return m_AfficherChantier;
            }
        }
        public int IdAgence
        {
            get
            {
                return m_IdAgence;
            }
        }
        public int IdChantier
        {
            get
            {
                return m_IdChantier;
            }
        }
        public int IdGroupeItem
        {
            get
            {
                return m_IdGroupeItem;
            }
        }
        public int IdItem
        {
            get
            {
                return m_IdItem;
            }
        }
        public string MotCle
        {
            get
            {
                return m_MotCle;
            }
        }
        public string Reference
        {
            get
            {
                return m_Reference;
            }
        }
        public string Immatriculation
        {
            get
            {
                return m_Immatriculation;
            }
        }
    }
}
