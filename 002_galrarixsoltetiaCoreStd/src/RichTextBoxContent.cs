/*
 * Holds one text content in three parallel forms (RTF, plain text and HTML), along with an Id and
 * the integer links IdItem and IdEvt. Each property reads or writes its own private field with no
 * check or conversion, and RichTextBoxContentList finds instances by Id.
 */
using System;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    public class RichTextBoxContent
    {
        #region Champs Privés
        /// <summary>
        /// The backing fields are hidden from the debugger's variable view; the public properties
        /// show the same values, so inspect those instead while stepping through.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_Id;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdItem;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdEvt;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private String m_ContentRTF;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private String m_ContentTexteBrut;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private String m_ContentTexteHtml;
        #endregion
        #region Getter Setter

        public int Id
        {
            get
            {
                return m_Id;
            }
            set
            {
                m_Id = value;
            }
        }
        public int IdItem
        {
            get
            {
                return m_IdItem;
            }
            set
            {
                m_IdItem = value;
            }
        }
        public int IdEvt
        {
            get
            {
                return m_IdEvt;
            }
            set
            {
                m_IdEvt = value;
            }
        }
        /// <summary>
        /// Writing one text form leaves the other two untouched, so callers must set the RTF, plain
        /// and HTML forms together to keep them in step; each starts as null until assigned.
        /// </summary>
        public String ContentRTF
        {
            get
            {
                return m_ContentRTF;
            }
            set
            {
                m_ContentRTF = value;
            }
        }
        public String ContentTexteBrut
        {
            get
            {
                return m_ContentTexteBrut;
            }
            set
            {
                m_ContentTexteBrut = value;
            }
        }
        public String ContentTexteHtml
        {
            get
            {
                return m_ContentTexteHtml;
            }
            set
            {
                m_ContentTexteHtml = value;
            }
        }
        #endregion
    }
}
