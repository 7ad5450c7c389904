/*
 * Alarm record that extends Evenement with its own key, the IdEvt number that AlarmeList searches
 * on, a trigger date, a description and a remark. Every value is plain get/set storage with no
 * checks.
 */
using System;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    public class Alarme :Evenement
    {
        #region Attributes
        /// <summary>
        /// DebuggerBrowsable Never hides each backing field in the debugger, so each value shows
        /// once, through its property.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_idKey;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdEvt;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime m_DateDeclenchement;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Descriptif;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Remarque;

        #endregion

        /// <summary>
        /// MemberwiseClone makes a shallow copy typed as object, so callers must cast it to Alarme.
        /// Value fields are copied, but reference members inherited from Evenement, such as the
        /// ListIdItemsLier list, stay shared. Adding an id to the clone's list therefore also
        /// changes the original's.
        /// </summary>
        public  object CloneThisAlarme()
        {
            return  MemberwiseClone();
        }

        #region Constructors & Destructor

        public Alarme()
        {
        }


        #endregion
        #region Publics properties for attributes

        public Int32 idKey {
            get { return m_idKey; }
            set { m_idKey = value; }
        }

        public Int32 IdEvt {
            get { return m_IdEvt; }
            set { m_IdEvt = value; }
        }

       

        public string Descriptif {
            get { return m_Descriptif; }
            set { m_Descriptif = value; }
        }

        public DateTime DateDeclenchement {
            get { return m_DateDeclenchement; }
            set { m_DateDeclenchement = value; }
        }


        public string Remarque {
            get { return m_Remarque; }
            set { m_Remarque = value; }
        }

       

        #endregion

    }
}
