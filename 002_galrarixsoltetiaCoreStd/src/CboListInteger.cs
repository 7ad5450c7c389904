/*
 * Holds state for integer pick lists. CboListInteger pairs a list of integers with one selected
 * value. CboListIntegerFiltre stores two steps, each with a start and an end bound, and reports
 * which of these six settings are active. A step is active above zero, while a bound is active
 * from zero up, so -1 turns a bound off. Nothing here applies the selection or the filter to a
 * list.
 */
using System;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class CboListInteger
    {
        System.Collections.Generic.List<System.Int32> m_LstInteger;
        System.Int32 m_SelectInteger;
        public System.Collections.Generic.List<System.Int32> LstInteger
        {
            get { return m_LstInteger; }
            set { m_LstInteger = value; }
        }
        public System.Int32 SelectInteger
        {
            get { return m_SelectInteger; }
            set { m_SelectInteger = value; }
        }
        public virtual CboListInteger Clone()
        {
            // MemberwiseClone makes a shallow copy. The clone gets its own SelectInteger but
            // shares the same List instance, so adding to or removing from the clone's LstInteger
            // also changes the original's.
            return (CboListInteger)this.MemberwiseClone();
        }
    }
    public class CboListIntegerFiltre
    {
        System.Int32 m_Pas1;
        System.Int32 m_Pas2;
        System.Int32 m_IntDebutPas1;
        System.Int32 m_IntFinPas1;
        System.Int32 m_IntDebutPas2;
        System.Int32 m_IntFinPas2;

        public System.Int32 Pas1
        {
            get { return m_Pas1; }
            set { m_Pas1 = value; }
        }
        public System.Int32 Pas2
        {
            get { return m_Pas2; }
            set { m_Pas2 = value; }
        }
        public System.Int32 IntDebutPas1
        {
            get { return m_IntDebutPas1; }
            set { m_IntDebutPas1 = value; }
        }
        public System.Int32 IntFinPas1
        {
            get { return m_IntFinPas1; }
            set { m_IntFinPas1 = value; }
        }
        public System.Int32 IntDebutPas2
        {
            get { return m_IntDebutPas2; }
            set { m_IntDebutPas2 = value; }
        }
        public System.Int32 IntFinPas2
        {
            get { return m_IntFinPas2; }
            set { m_IntFinPas2 = value; }
        }
        public bool HasRestriction()
        {
            // The single | evaluates all six pure comparisons, which gives the same result as ||.
            // A freshly constructed instance returns true, because the four bounds default to 0
            // and 0 > -1 counts as a restriction.
            return (HasRestrictionByPas1() | HasRestrictionByIntDebutPas1() | HasRestrictionByIntFinPas1() | HasRestrictionByPas2() | HasRestrictionByIntDebutPas2() | HasRestrictionByIntFinPas2());
        }
        public bool HasRestrictionByPas1()
        {
            return (m_Pas1 > 0);
        }
        public bool HasRestrictionByIntDebutPas1()
        {
            return (m_IntDebutPas1 > -1);
        }
        public bool HasRestrictionByIntFinPas1()
        {
            return (m_IntFinPas1 > -1);
        }
        public bool HasRestrictionByPas2()
        {
            return (m_Pas2 > 0);
        }
        public bool HasRestrictionByIntDebutPas2()
        {
            return (m_IntDebutPas2 > -1);
        }
        public bool HasRestrictionByIntFinPas2()
        {
            return (m_IntFinPas2 > -1);
        }
    }
}
