/*
 * Holds five decimal fee amounts, from FraisMiseEnService to FraisDivers, for a
 * TarificationSpecifique. The class only stores these values: it sums nothing, checks no sign or
 * range, and a new instance has every amount at zero because the constructor sets nothing.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
	public class TarificationSpecifMaterielTP
	{
        #region Proprietes

        public Decimal FraisMiseEnService
        {
            get { return this.m_FraisMiseEnService; }
            set
            {
                this.m_FraisMiseEnService = value;
            }
        }
        
        public Decimal FraisNettoyage
        {
	        get { return this.m_FraisNettoyage;  }
	        set
	        {
                this.m_FraisNettoyage = value;
	        }
        }
        
        public Decimal FraisCarburant
        {
	        get { return this.m_FraisCarburant;  }
	        set
	        {
                this.m_FraisCarburant = value;
	        }
        }
        
        public Decimal FraisReparation
        {
	        get { return this.m_FraisReparation;  }
	        set
	        {
                this.m_FraisReparation = value;
	        }
        }
        
        public Decimal FraisDivers
        {
	        get { return this.m_FraisDivers;  }
	        set
	        {
                this.m_FraisDivers = value;
	        }
        }

        #endregion
        #region Constructeurs

        // *** Constructeur par défaut ***
        public TarificationSpecifMaterielTP()
	    {
            // Pas de code spécifique dans le constructeur par défaut
	    }
        #endregion

        #region Attributs
        /// <summary>
        /// These fields have no access modifier, so in C# they are private; each starts at 0.
        /// </summary>
        Decimal m_FraisMiseEnService;
        Decimal m_FraisNettoyage;
        Decimal m_FraisCarburant;
        Decimal m_FraisReparation;
        Decimal m_FraisDivers;
        #endregion

    }
}
