/*
 * Holds optional criteria for selecting accounting periods and tells which of them are set. Id
 * counts when above zero, and the entry date and the current-period flag count when they have a
 * value. The start and end dates count only as a pair. HasRestriction ORs the four checks, and
 * Libelle has no check of its own, so it never makes HasRestriction true.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public class ExerciceComptableFiltre
    {
        #region PRIVATE VARIABLES
        private int m_Id;
        private string m_Libelle;
        private DateTime? m_DateDeSaisie;
        private DateTime? m_DateDebut;
        private DateTime? m_DateFin;
        /// <summary>
        /// Nullable to allow three states: null means no criterion, while both true and false count
        /// as a restriction.
        /// </summary>
        private bool? m_EstExerciceCourant;
        #endregion

        #region CONSTRUCTOR
        public ExerciceComptableFiltre()
        {
            m_Id = 0;
            m_DateDebut = null;
            m_DateFin = null;
            m_EstExerciceCourant = null;
        }
        #endregion

        #region PROPERTIES
        public int Id { get { return m_Id; } set { m_Id = value; } }
        public string Libelle { get { return m_Libelle; } set { m_Libelle = value; } }
        public DateTime? DateDeSaisie { get { return m_DateDeSaisie; } set { m_DateDeSaisie = value; } }
        public DateTime? DateDebut { get { return m_DateDebut; } set { m_DateDebut = value; } }
        public DateTime? DateFin { get { return m_DateFin; } set { m_DateFin = value; } }
        public bool? EstExerciceCourant { get { return m_EstExerciceCourant; } set { m_EstExerciceCourant = value; } }

        #endregion

        #region 'restriction'
        public bool HasRestriction()
        {
            return HasRestrictionById()||HasRestrictionByDateDeSaisie()||HasRestrictionByDateDebutAndDateFin()||HasRestrictionByEstExerciceCourant();
        }
        public bool HasRestrictionById()
        {
            return(m_Id>0);
        }
        public bool HasRestrictionByDateDeSaisie()
        {
            return DateDeSaisie != null;
        }
        public bool HasRestrictionByDateDebutAndDateFin()
        {
            // Either bound alone gives false; e.g. DateDebut set with DateFin null means no date
            // range.
            return (m_DateFin != null) && (m_DateDebut != null);
        }
        public bool HasRestrictionByEstExerciceCourant()
        {
            return m_EstExerciceCourant!=null;
        }
        #endregion

    }
}
