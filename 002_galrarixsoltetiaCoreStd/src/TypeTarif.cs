/*
 * Provides the selectable pricing types. TypeTarifEnumTools maps TypeTarifEnum values to labels
 * and builds a cached TypeTarifList of the TarifA, TarifB and TarifC entries, which can be
 * searched by id. GetTypeTarifs copies the labels into its entries only on its first call, so
 * SetLibelle must run before that call for new labels to appear in the list.
 */
using System;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Type de tarif sélectionnable dans l'appli
    /// </summary>
    public class TypeTarif
    {

        #region Private Fields
        System.Int16 m_id;
        string m_Libelle;
        #endregion
        #region Constructors
        public TypeTarif()
        {
        }
        #endregion

        #region Public Properties
        public System.Int16 id
        {
            get { return m_id; }
            set { m_id = value; }
        }
        public string Libelle
        {
            get { return m_Libelle; }
            set { m_Libelle = value; }
        }
        #endregion
    }
    public sealed class TypeTarifEnumTools
    {
        static string m_libelleTarifA = "Tarif A";
        static string m_libelleTarifB = "Tarif B";
        static string m_libelleTarifC = "Tarif C";
        /// <summary>
        /// This is null until the first GetTypeTarifs call. After that, every caller gets this same
        /// instance, so any caller that edits it changes it for all.
        /// </summary>
        static TypeTarifList m_TypeTarifs;

        private TypeTarifEnumTools() { }

        public static string GetLibelle(TypeTarifEnum value)
        {
            switch (value)
            {
                case TypeTarifEnum.TarifA:
                    return m_libelleTarifA;
                case TypeTarifEnum.TarifB:
                    return m_libelleTarifB;
                case TypeTarifEnum.TarifC:
                    return m_libelleTarifC;
                default:
                    // Any enum value other than the three cases above gets this label, including
                    // an undefined number cast to TypeTarifEnum.
                    return "Indeterminé";
            }
        }

        public static void SetLibelle(string _libTarifA, string _libTarifB, string _libTarifC)
        {
            // An empty argument keeps the current label, while a null one passes the check and
            // replaces it.
            if (_libTarifA != "") {m_libelleTarifA = _libTarifA;}
            if (_libTarifB != "") {m_libelleTarifB = _libTarifB;}
            if (_libTarifC != "") {m_libelleTarifC = _libTarifC;}
        }

        /// <summary>
        /// A defined value returns its member. A null or undefined value falls back to the member
        /// with value 0, so GetValue(null) and GetValue(99) agree if 99 is undefined.
        /// </summary>
        public static TypeTarifEnum GetValue(System.Int16? value)
        {
            if (value != null) {
                if (Enum.IsDefined(typeof(TypeTarifEnum), (System.Int16)value)){
                    return (TypeTarifEnum)Enum.ToObject(typeof(TypeTarifEnum), (System.Int16)value);
                }
            }
            return (TypeTarifEnum)Enum.ToObject(typeof(TypeTarifEnum), 0);
        }

        static TypeTarif CreateTypeTarif(TypeTarifEnum IdTypeTarif)
        {
            TypeTarif objTypeTarif = new TypeTarif();
            objTypeTarif.id = (System.Int16)IdTypeTarif; 
            objTypeTarif.Libelle = GetLibelle(IdTypeTarif);
            return objTypeTarif;
        }
        public static TypeTarifList GetTypeTarifs()
        {
            if (m_TypeTarifs == null){
                // Type de tarifs
                m_TypeTarifs = new TypeTarifList();
                // A
                m_TypeTarifs.Add(CreateTypeTarif(TypeTarifEnum.TarifA));
                // B
                m_TypeTarifs.Add(CreateTypeTarif(TypeTarifEnum.TarifB));
                // C
                m_TypeTarifs.Add(CreateTypeTarif(TypeTarifEnum.TarifC));
            }
            return m_TypeTarifs;
        }
    }

    public class TypeTarifList : System.Collections.Generic.List<TypeTarif>
    {
        public TypeTarifList() { }
        public TypeTarifList(System.Collections.Generic.IEnumerable<TypeTarif> collection) : base(collection) { }

        public TypeTarif GetById(System.Int16 id)
        {
            return Find(
         delegate (TypeTarif t) { return t.id == id; });
        }
    }
}
