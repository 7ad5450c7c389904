/*
 * Lists payment statuses as Id and label pairs built from PaiementStatutEnum.
 * PaiementStatusEnumTools converts between enum values, labels and raw Int16 codes such as
 * PaiementBaseFiltre.PaiementStatut. It also builds one shared PaiementStatutList on first
 * request, holding Valider, EnAttente, Expirer and Annuler, which GetById searches by numeric Id.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    //----------------------------------------
    public class PaiementStatut
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Int16 m_Id;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private String m_Libelle;

        //------------------------------------------------
        public PaiementStatut()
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
    public sealed class PaiementStatusEnumTools
    {
        /// <summary>
        /// Null until the first GetResultPaiements call fills it; after that, every caller receives
        /// this same list.
        /// </summary>
        private static PaiementStatutList m_ResultPaiements;

        /// <summary>
        /// The constructor is private, so the type cannot be instantiated from outside and only its
        /// static members are usable.
        /// </summary>
        private PaiementStatusEnumTools()
        {
        }

        /// <summary>
        /// Only these four members have labels, and any other value returns String.Empty.
        /// EnAttente's label, "En Attente", differs from its member name by a space.
        /// </summary>
        public static String GetLibelle(PaiementStatutEnum value)
        {
            switch (value)
            {
                case PaiementStatutEnum.Valider: 
                    return "Valider";

                case PaiementStatutEnum.EnAttente: 
                    return "En Attente";
                
                case PaiementStatutEnum.Expirer: 
                    return "Expirer";

                case PaiementStatutEnum.Annuler: 
                    return "Annuler";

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
        public static PaiementStatutEnum GetValue(Nullable<Int16> value)
        {
            if (value != null)
            {
                if (Enum.IsDefined(typeof(PaiementStatutEnum), value.Value))
                    return (PaiementStatutEnum)Enum.ToObject(typeof(PaiementStatutEnum), value.Value);
            }
            return (PaiementStatutEnum)Enum.ToObject(typeof(PaiementStatutEnum), 0);
        }

        private static PaiementStatut CreateResultPaiement(PaiementStatutEnum IdResultPaiement)
        {
            PaiementStatut resultPaiement = new PaiementStatut();
            // Id takes the enum's numeric value narrowed to Int16, which is what GetById compares
            // against.
            resultPaiement.Id = (Int16)IdResultPaiement;
            resultPaiement.Libelle = PaiementStatusEnumTools.GetLibelle(IdResultPaiement);
            return resultPaiement;
        }

        /// <summary>
        /// Built once and then returned as the same instance, in the order Valider, EnAttente,
        /// Expirer, Annuler. Changes a caller makes to the list persist for all later calls.
        /// </summary>
        public static PaiementStatutList GetResultPaiements()
        {
            if (m_ResultPaiements == null)
            {
                m_ResultPaiements = new PaiementStatutList();
                m_ResultPaiements.Add(CreateResultPaiement(PaiementStatutEnum.Valider));
                m_ResultPaiements.Add(CreateResultPaiement(PaiementStatutEnum.EnAttente));
                m_ResultPaiements.Add(CreateResultPaiement(PaiementStatutEnum.Expirer));
                m_ResultPaiements.Add(CreateResultPaiement(PaiementStatutEnum.Annuler));
            }

            return m_ResultPaiements;
        }
    }

    public class PaiementStatutList : List<PaiementStatut>
    {
        public PaiementStatutList()
        {
        }

        public PaiementStatutList(IEnumerable<PaiementStatut> collection)
            : base(collection)
        {
        }

        /// <summary>
        /// Returns the first status with that Id, or null, so a code outside the four built-in
        /// statuses returns null.
        /// </summary>
        public PaiementStatut GetById(Int16 id)
        {
            return this.Find(it => it.Id == id);
        }
    }
}
