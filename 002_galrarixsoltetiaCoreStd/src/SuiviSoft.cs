/*
 * Carries one tracked request: its label and description, a category and a state kept as short
 * codes, the entry date, the planned and actual work dates, the requester's email and extra
 * details, an attached-file path, who carried it out and a remark. It is a plain data holder; no
 * setter validates a value or links one field to another.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public class SuiviSoft
    {
        #region attributs membre
        private int m_Id;
        private string m_Libelle;
        private string m_Descriptif;
        /// <summary>
        /// Short code for the category; CategorieSuiviEnumTools.GetValue takes a nullable short, so
        /// this value can be passed to it directly, and an undefined code maps to the enum value 0.
        /// </summary>
        private short m_Categorie;
        /// <summary>
        /// Same pattern for the state, through EtatSuiviEnumTools.GetValue and then GetLibelle for
        /// its label.
        /// </summary>
        private short m_Etat;
        /// <summary>
        /// Every date here is a non-nullable DateTime, so a date never set reads as
        /// DateTime.MinValue and cannot be told apart from that value.
        /// </summary>
        private DateTime m_DateSaisie;
        private DateTime m_DateDebutTravaux;
        private DateTime m_DateFinTravaux;
        private DateTime m_DatePrevisionDebutTravaux;
        private DateTime m_DatePrevisionFinTravaux;

        private string m_DemandeurEmail;
        private string m_DemandeurinfosComplement;
        /// <summary>
        /// Exposed through the property CheminFicherJoint, whose spelling differs from this field's
        /// name.
        /// </summary>
        private string m_CheminFichierJoint;

        /// <summary>
        /// An int identifier, not a text name.
        /// </summary>
        private int m_RealisePar;
        private string m_Remarque;
        #endregion

        #region accesseurs membres
        public int Id
        {
            get { return m_Id; }
            set { m_Id = value; }
        }
        public string Libelle
        {
            get { return m_Libelle; }
            set { m_Libelle = value; }
        }
        public string Descriptif
        {
            get { return m_Descriptif; }
            set { m_Descriptif = value; }
        }
        public short Categorie
        {
            get { return m_Categorie; }
            set { m_Categorie = value; }
        }
        public short Etat
        {
            get { return m_Etat; }
            set { m_Etat = value; }
        }
        public DateTime DateSaisie
        {
            get { return m_DateSaisie; }
            set { m_DateSaisie = value; }
        }
        public DateTime DateDebutTravaux
        {
            get { return m_DateDebutTravaux; }
            set { m_DateDebutTravaux = value; }
        }
        public DateTime DateFinTravaux
        {
            get { return m_DateFinTravaux; }
            set { m_DateFinTravaux = value; }
        }
        public DateTime DatePrevisionDebutTravaux
        {
            get { return m_DatePrevisionDebutTravaux; }
            set { m_DatePrevisionDebutTravaux = value; }
        }
        public DateTime DatePrevisionFinTravaux
        {
            get { return m_DatePrevisionFinTravaux; }
            set { m_DatePrevisionFinTravaux = value; }
        }

        public string DemandeurEmail
        {
            get { return m_DemandeurEmail; }
            set { m_DemandeurEmail = value; }
        }
        public string DemandeurinfosComplement
        {
            get { return m_DemandeurinfosComplement; }
            set { m_DemandeurinfosComplement = value; }
        }
        public string CheminFicherJoint
        {
            get { return m_CheminFichierJoint; }
            set { m_CheminFichierJoint = value; }
        }

        public int RealisePar
        {
            get { return m_RealisePar; }
            set { m_RealisePar = value; }
        }
        public string Remarque
        {
            get { return m_Remarque; }
            set { m_Remarque = value; }
        }
        #endregion
    }
}
