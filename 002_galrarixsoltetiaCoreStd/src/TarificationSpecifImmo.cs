/*
 * Holds the extra options for a TarificationSpecifique: thirteen on/off flags, seven Int16 counts
 * (people for the stay tax, extra adults, extra children, animals and three kinds of meals) and
 * four decimal amounts. It does no calculation and no validation, and values are read back exactly
 * as set. The constructor assigns nothing, so a new instance has every flag false and every count
 * and amount at zero, which callers can read as nothing selected.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public class TarificationSpecifImmo
    {
        #region Proprietes

        public bool AppliquerHonoraireAgence
        {
            get { return this.m_AppliquerHonoraireAgence; }
            set { this.m_AppliquerHonoraireAgence = value; }
        }

        public bool AppliquerNettoyageFinSejour
        {
            get { return this.m_AppliquerNettoyageFinSejour; }
            set { this.m_AppliquerNettoyageFinSejour = value; }
        }

        public bool AppliquerFournitureDrap
        {
            get { return this.m_AppliquerFournitureDrap; }
            set { this.m_AppliquerFournitureDrap = value; }
        }

        public bool AppliquerFournitureLinge
        {
            get { return this.m_AppliquerFournitureLinge; }
            set { this.m_AppliquerFournitureLinge = value; }
        }

        public bool AppliquerFournitureVaisselle
        {
            get { return this.m_AppliquerFournitureVaisselle; }
            set { this.m_AppliquerFournitureVaisselle = value; }
        }

        public bool AppliquerMenageJournalier
        {
            get { return this.m_AppliquerMenageJournalier; }
            set { this.m_AppliquerMenageJournalier = value; }
        }

        public bool AppliquerFournitureOrdi
        {
            get { return this.m_AppliquerFournitureOrdi; }
            set { this.m_AppliquerFournitureOrdi = value; }
        }

        public bool AppliquerInternet
        {
            get { return this.m_AppliquerInternet; }
            set { this.m_AppliquerInternet = value; }
        }

        public bool AppliquerWifi
        {
            get { return this.m_AppliquerWifi; }
            set { this.m_AppliquerWifi = value; }
        }

        public bool AppliquerElec
        {
            get { return this.m_AppliquerElec; }
            set { this.m_AppliquerElec = value; }
        }

        public bool AppliquerChauffage
        {
            get { return this.m_AppliquerChauffage; }
            set { this.m_AppliquerChauffage = value; }
        }

        public bool AppliquerGaz
        {
            get { return this.m_AppliquerGaz; }
            set { this.m_AppliquerGaz = value; }
        }

        public bool AppliquerEau
        {
            get { return this.m_AppliquerEau; }
            set { this.m_AppliquerEau = value; }
        }

        /// <summary>
        /// An Int16 like the other counts, so values must fit in -32768 to 32767; no setter rejects
        /// negative numbers.
        /// </summary>
        public Int16 NombrePersTaxeSejour
        {
            get { return this.m_NombrePersTaxeSejour; }
            set { this.m_NombrePersTaxeSejour = value; }
        }

        public Int16 NombreAdultSupp
        {
            get { return this.m_NombreAdultSupp; }
            set { this.m_NombreAdultSupp = value; }
        }

        public Int16 NombreEnfantSupp
        {
            get { return this.m_NombreEnfantSupp; }
            set { this.m_NombreEnfantSupp = value; }
        }

        public Int16 NombreAnimaux
        {
            get { return this.m_NombreAnimaux; }
            set { this.m_NombreAnimaux = value; }
        }

        /// <summary>
        /// Decimal amount stored as given; nothing in this class adds it to a total or applies tax
        /// to it.
        /// </summary>
        public Decimal MontantVehicule
        {
            get { return this.m_MontantVehicule; }
            set { this.m_MontantVehicule = value; }
        }

        public Decimal MontantLoisir
        {
            get { return this.m_MontantLoisir; }
            set { this.m_MontantLoisir = value; }
        }

        public Decimal MontantTel
        {
            get { return this.m_MontantTel; }
            set { this.m_MontantTel = value; }
        }

        /// <summary>
        /// Works like the other three amounts, even though its backing field is declared last,
        /// after the meal counts.
        /// </summary>
        public Decimal MontantFraisDivers
        {
            get { return this.m_MontantFraisDivers; }
            set { this.m_MontantFraisDivers = value; }
        }

        /// <summary>
        /// The three meal counts are kept separately, and no combined total is computed here.
        /// </summary>
        public Int16 NombreRepasMatin
        {
            get { return this.m_NombreRepasMatin; }
            set { this.m_NombreRepasMatin = value; }
        }

        public Int16 NombreRepasMidi
        {
            get { return this.m_NombreRepasMidi; }
            set { this.m_NombreRepasMidi = value; }
        }

        public Int16 NombreRepasSoir
        {
            get { return this.m_NombreRepasSoir; }
            set { this.m_NombreRepasSoir = value; }
        }

        #endregion

        #region Constructeurs

        // *** Constructeur par défaut ***
        public TarificationSpecifImmo()
        {
            // Pas de code spécifique dans le constructeur par défaut
        }
        #endregion

        #region Attributs

        /// <summary>
        /// Every flag starts as false because the constructor sets none of them.
        /// </summary>
        private bool m_AppliquerHonoraireAgence;
        private bool m_AppliquerNettoyageFinSejour;
        private bool m_AppliquerFournitureDrap;
        private bool m_AppliquerFournitureLinge;
        private bool m_AppliquerFournitureVaisselle;
        private bool m_AppliquerMenageJournalier;
        private bool m_AppliquerFournitureOrdi;
        private bool m_AppliquerInternet;
        private bool m_AppliquerWifi;
        private bool m_AppliquerElec;
        private bool m_AppliquerChauffage;
        private bool m_AppliquerGaz;
        private bool m_AppliquerEau;
        /// <summary>
        /// Counts and amounts start at zero for the same reason.
        /// </summary>
        private Int16 m_NombrePersTaxeSejour;
        private Int16 m_NombreAdultSupp;
        private Int16 m_NombreEnfantSupp;
        private Int16 m_NombreAnimaux;
        private Decimal m_MontantVehicule;
        private Decimal m_MontantLoisir;
        private Decimal m_MontantTel;
        private Int16 m_NombreRepasMatin;
        private Int16 m_NombreRepasMidi;
        private Int16 m_NombreRepasSoir;
        private Decimal m_MontantFraisDivers;

        #endregion

    }
}
