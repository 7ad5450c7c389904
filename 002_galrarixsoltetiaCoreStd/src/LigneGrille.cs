/*
 * Holds one grid row as a mutable set of values: twelve string column cells, a string total,
 * decimal amounts, integer identifiers, a short row type, a label and an article code. Every
 * property is a plain get/set over its own private field, with no validation, computation or rule
 * linking one field to another. Callers must therefore keep related values consistent themselves,
 * such as the total against the columns or the amounts against the rates. Unset strings read as
 * null and unset numbers as zero.
 */
namespace galrarix.soltetia.CoreStd
{
    public class LigneGrille
    {
        /// <summary>
        /// The twelve column values are separate fields, not an array. Code that walks the columns
        /// has to name each property in turn, and adding a column means adding a new field and
        /// property pair.
        /// </summary>
        private string m_ValeurCol1;

        private string m_ValeurCol2;

        private string m_ValeurCol3;

        private string m_ValeurCol4;

        private string m_ValeurCol5;

        private string m_ValeurCol6;

        private string m_ValeurCol7;

        private string m_ValeurCol8;

        private string m_ValeurCol9;

        private string m_ValeurCol10;

        private string m_ValeurCol11;

        private string m_ValeurCol12;

        /// <summary>
        /// The total is kept as a string like the columns, not as a number. Nothing here recomputes
        /// it, so changing any ValeurCol leaves TotalLigne as it was.
        /// </summary>
        private string m_TotalLigne;

        /// <summary>
        /// The type code defaults to 0 when never set, and this class does not restrict which short
        /// values may be stored.
        /// </summary>
        private short m_TypeLigneGrille;

        private string m_Libelle;

        /// <summary>
        /// Duree and the two ForLigneContrat amounts are independent decimals that default to 0m.
        /// None of them is derived from another field.
        /// </summary>
        private decimal m_Duree;

        private decimal m_QtyForLigneContrat;

        private decimal m_MontantBaseForLigneContrat;

        /// <summary>
        /// NombreElement is stored as given, and nothing ties it to the twelve column fields or
        /// checks that it is non-negative.
        /// </summary>
        private int m_NombreElement;

        /// <summary>
        /// The rate is kept as given and is never applied here. The class does not show whether it
        /// is a fraction or a percentage.
        /// </summary>
        private decimal m_TauxTvaLigne;

        /// <summary>
        /// The reduction is not applied to MontantUnitaire by this class. With MontantUnitaire 100
        /// and PourcentageReduction 10, MontantUnitaire still reads 100, and any reduced figure has
        /// to be computed by the caller.
        /// </summary>
        private decimal m_PourcentageReduction;

        private decimal m_MontantUnitaire;

        /// <summary>
        /// The identifier fields are ints that default to 0. An identifier that was never set reads
        /// the same as one explicitly set to 0.
        /// </summary>
        private int m_IdMasterEvt;

        private int m_IdEvt;

        private int m_IdItem;

        private int m_IdFactEntete;

        /// <summary>
        /// The explicit 0 initializer matches the int default, so it does not change behaviour
        /// compared with the other Id fields.
        /// </summary>
        private int m_IdLigneManuelle = 0;

        /// <summary>
        /// CodeArticle stays null until set, so code reading it must allow for null.
        /// </summary>
        private string m_CodeArticle;

        private int m_IdArticleComptable = 0;

        /// <summary>
        /// This decimal is separate from the string TotalLigne, and nothing checks that the two
        /// agree.
        /// </summary>
        private decimal m_TotalLigneTTC_A_Respecter;

        /// <summary>
        /// The setter accepts any string, including null and empty, and stores it unchanged.
        /// ValeurCol2 to ValeurCol12 behave the same way.
        /// </summary>
        public string ValeurCol1
        {
            get
            {
                return this.m_ValeurCol1;
            }
            set
            {
                this.m_ValeurCol1 = value;
            }
        }

        public string ValeurCol2
        {
            get
            {
                return this.m_ValeurCol2;
            }
            set
            {
                this.m_ValeurCol2 = value;
            }
        }

        public string ValeurCol3
        {
            get
            {
                return this.m_ValeurCol3;
            }
            set
            {
                this.m_ValeurCol3 = value;
            }
        }

        public string ValeurCol4
        {
            get
            {
                return this.m_ValeurCol4;
            }
            set
            {
                this.m_ValeurCol4 = value;
            }
        }

        public string ValeurCol5
        {
            get
            {
                return this.m_ValeurCol5;
            }
            set
            {
                this.m_ValeurCol5 = value;
            }
        }

        public string ValeurCol6
        {
            get
            {
                return this.m_ValeurCol6;
            }
            set
            {
                this.m_ValeurCol6 = value;
            }
        }

        public string ValeurCol7
        {
            get
            {
                return this.m_ValeurCol7;
            }
            set
            {
                this.m_ValeurCol7 = value;
            }
        }

        public string ValeurCol8
        {
            get
            {
                return this.m_ValeurCol8;
            }
            set
            {
                this.m_ValeurCol8 = value;
            }
        }

        public string ValeurCol9
        {
            get
            {
                return this.m_ValeurCol9;
            }
            set
            {
                this.m_ValeurCol9 = value;
            }
        }

        public string ValeurCol10
        {
            get
            {
                return this.m_ValeurCol10;
            }
            set
            {
                this.m_ValeurCol10 = value;
            }
        }

        public string ValeurCol11
        {
            get
            {
                return this.m_ValeurCol11;
            }
            set
            {
                this.m_ValeurCol11 = value;
            }
        }

        public string ValeurCol12
        {
            get
            {
                return this.m_ValeurCol12;
            }
            set
            {
                this.m_ValeurCol12 = value;
            }
        }

        /// <summary>
        /// Reading TotalLigne returns exactly the text last assigned, or null if it was never set.
        /// </summary>
        public string TotalLigne
        {
            get
            {
                return this.m_TotalLigne;
            }
            set
            {
                this.m_TotalLigne = value;
            }
        }

        public short TypeLigneGrille
        {
            get
            {
                return this.m_TypeLigneGrille;
            }
            set
            {
                this.m_TypeLigneGrille = value;
            }
        }

        public string Libelle
        {
            get
            {
                return this.m_Libelle;
            }
            set
            {
                this.m_Libelle = value;
            }
        }

        public decimal Duree
        {
            get
            {
                return this.m_Duree;
            }
            set
            {
                this.m_Duree = value;
            }
        }

        public decimal QtyForLigneContrat
        {
            get
            {
                return this.m_QtyForLigneContrat;
            }
            set
            {
                this.m_QtyForLigneContrat = value;
            }
        }

        public decimal MontantBaseForLigneContrat
        {
            get
            {
                return this.m_MontantBaseForLigneContrat;
            }
            set
            {
                this.m_MontantBaseForLigneContrat = value;
            }
        }

        public int NombreElement
        {
            get
            {
                return this.m_NombreElement;
            }
            set
            {
                this.m_NombreElement = value;
            }
        }

        public decimal TauxTvaLigne
        {
            get
            {
                return this.m_TauxTvaLigne;
            }
            set
            {
                this.m_TauxTvaLigne = value;
            }
        }

        public decimal PourcentageReduction
        {
            get
            {
                return this.m_PourcentageReduction;
            }
            set
            {
                this.m_PourcentageReduction = value;
            }
        }

        public decimal MontantUnitaire
        {
            get
            {
                return this.m_MontantUnitaire;
            }
            set
            {
                this.m_MontantUnitaire = value;
            }
        }

        public int IdMasterEvt
        {
            get
            {
                return this.m_IdMasterEvt;
            }
            set
            {
                this.m_IdMasterEvt = value;
            }
        }

        public int IdEvt
        {
            get
            {
                return this.m_IdEvt;
            }
            set
            {
                this.m_IdEvt = value;
            }
        }

        public int IdItem
        {
            get
            {
                return this.m_IdItem;
            }
            set
            {
                this.m_IdItem = value;
            }
        }

        /// <summary>
        /// The compact accessor form used here behaves the same as the longer get/set blocks on the
        /// other properties.
        /// </summary>
        public int IdFactEntete
        {
            get { return m_IdFactEntete; }
            set { m_IdFactEntete = value; }
        }

        public int IdLigneManuelle
        {
            get { return m_IdLigneManuelle; }
            set { m_IdLigneManuelle = value; }
        }

        public string CodeArticle
        {
            get
            {
                return this.m_CodeArticle;
            }
            set
            {
                this.m_CodeArticle = value;
            }
        }

        public int IdArticleComptable
        {
            get { return m_IdArticleComptable; }
            set { m_IdArticleComptable = value; }
        }

        /// <summary>
        /// The value defaults to 0m. A row that never had this set cannot be told apart from one
        /// whose required total is zero.
        /// </summary>
        public decimal TotalLigneTTC_A_Respecter
        {
            get { return m_TotalLigneTTC_A_Respecter; }
            set { m_TotalLigneTTC_A_Respecter = value; }
        }
    }
}
