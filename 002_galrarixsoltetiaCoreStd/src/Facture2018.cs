/*
 * Groups the client, the selling agency, the header, the lines and the footer of one invoice into
 * one object. Client and AgenceVendeur start as new empty instances. FactEntete, FactLignes and
 * FactPied stay null until assigned, and Facture2018List lookups read FactEntete, so it must be
 * set on invoices kept in such a list.
 */
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    public class Facture2018
    {
        #region champs

        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private Client m_Client = new Client();
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private Agence m_AgenceVendeur = new Agence();
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private FactEntete2018 m_FactEntete;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private FactLigne2018List m_FactLignes;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private FactPied2018 m_FactPied;
        
        #endregion
        #region accesseurs

        public Client Client { get { return m_Client; } set { m_Client = value; } }
        public Agence AgenceVendeur { get { return m_AgenceVendeur; } set { m_AgenceVendeur = value; } }
        public FactEntete2018 FactEntete { get { return m_FactEntete; } set { m_FactEntete = value; } }
        public FactLigne2018List FactLignes { get { return m_FactLignes; } set { m_FactLignes = value; } }
        public FactPied2018 FactPied { get { return m_FactPied; } set { m_FactPied = value; } }

        #endregion
        #region constructeurs
		
        public Facture2018() : base()
        {
        }
        #endregion
    }
}
