/*
 * Lists the available payment methods as Id and label pairs built from PaiementMethodeEnum.
 * PaiementMethodeEnumTools maps enum values to labels and raw Int16 codes back to enum values. It
 * also builds one shared PaiementMethodeList on first request, holding ComptePaypal, CB and
 * Cheque, which callers search by numeric Id with GetById.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    //----------------------------------------
    public class PaiementMethode
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Int16 m_Id;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private String m_Libelle;

        //------------------------------------------------
        public PaiementMethode()
        {
        }
        
        //------------------------------------------------
        public Int16 Id
        {
            get { return m_Id; }
            set { m_Id = value; }
        }

        public String Libelle
        {
            get { return m_Libelle; }
            set { m_Libelle = value; }
        }
    }
     
    //@-EnumTools-Class
    public sealed class PaiementMethodeEnumTools
    {
        /// <summary>
        /// Empty until the first GetResultPaiements call fills it; after that, every caller
        /// receives this same list.
        /// </summary>
        private static PaiementMethodeList m_PaiementMethodes;

        /// <summary>
        /// The constructor is private, so the type cannot be instantiated from outside and only its
        /// static members are usable.
        /// </summary>
        private PaiementMethodeEnumTools()
        {
        }

        /// <summary>
        /// Only the three listed members have labels; any other value, including an undefined cast
        /// number, yields String.Empty.
        /// </summary>
        public static String GetLibelle(PaiementMethodeEnum value)
        {
            switch (value)
            {
                case PaiementMethodeEnum.ComptePaypal: 
                    return "paypal";

                case PaiementMethodeEnum.CB:
                    return "CB";

                case PaiementMethodeEnum.Cheque: 
                    return "Cheque";				

                default:
                    break;
            }
            return String.Empty;
        }

        /// <summary>
        /// Null or an undefined code falls back to the enum's value 0, so GetValue(null) and
        /// GetValue(99) both return it unless 99 is defined. Enum.IsDefined receives an Int16,
        /// which must match the enum's underlying type, or it throws ArgumentException.
        /// </summary>
        public static PaiementMethodeEnum GetValue(Nullable<Int16> value)
        {
            if (value != null)
            {
                if (Enum.IsDefined(typeof(PaiementMethodeEnum), value.Value))
                    return (PaiementMethodeEnum)Enum.ToObject(typeof(PaiementMethodeEnum), value.Value);
            }
            return (PaiementMethodeEnum)Enum.ToObject(typeof(PaiementMethodeEnum), 0);
        }

        private static PaiementMethode CreatePaiementMethode(PaiementMethodeEnum IdMethodePaiement)
        {
            PaiementMethode resultPaiement = new PaiementMethode();
            // Id takes the enum's numeric value narrowed to Int16, which is the number GetById
            // later compares against.
            resultPaiement.Id = (Int16)IdMethodePaiement;
            resultPaiement.Libelle = PaiementMethodeEnumTools.GetLibelle(IdMethodePaiement);
            return resultPaiement;
        }

        /// <summary>
        /// Built once and then returned as the same instance, in the order ComptePaypal, CB,
        /// Cheque. Entries a caller adds or removes stay in place for every later call.
        /// </summary>
        public static PaiementMethodeList GetResultPaiements()
        {
            if (m_PaiementMethodes == null)
            {
                m_PaiementMethodes = new PaiementMethodeList();
                m_PaiementMethodes.Add(CreatePaiementMethode(PaiementMethodeEnum.ComptePaypal));
                m_PaiementMethodes.Add(CreatePaiementMethode(PaiementMethodeEnum.CB));
                m_PaiementMethodes.Add(CreatePaiementMethode(PaiementMethodeEnum.Cheque));

                
            }

            return m_PaiementMethodes;
        }
    }

    public class PaiementMethodeList : List<PaiementMethode>
    {
        public PaiementMethodeList()
        {
        }

        public PaiementMethodeList(IEnumerable<PaiementMethode> collection)
            : base(collection)
        {
        }

        public PaiementMethode GetById(Int16 id)
        {
            return this.Find(it => it.Id == id);
        }
    }
}
