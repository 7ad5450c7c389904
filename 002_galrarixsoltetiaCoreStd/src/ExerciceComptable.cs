/*
 * Carries one accounting period: an id, a label, start and end dates, and the flag that
 * ExerciceComptableList.GetExerciceCourant looks for to find the current period.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public class ExerciceComptable
    {
        #region Attributes
        private int m_Id;
        private string m_Libelle;
        private DateTime m_DateDebut;
        private DateTime m_DateFin;
        private bool m_EstExerciceCourant;
        #endregion

        #region Properties
        public int Id{get{ return m_Id;}set{ m_Id=value;}}
        public string Libelle{get{ return m_Libelle;}set{ m_Libelle=value;}}
        public DateTime DateDebut{get{ return m_DateDebut;}set{ m_DateDebut=value;}}
        public DateTime DateFin{get{ return m_DateFin;}set{ m_DateFin=value;}}
        public bool EstExerciceCourant{get{ return m_EstExerciceCourant;}set{ m_EstExerciceCourant=value;}}
        #endregion
    }
}
