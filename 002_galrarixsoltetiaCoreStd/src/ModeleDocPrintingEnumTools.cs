/*
 * Maps ModeleDocPrintingEnum values to French labels and turns stored short codes back into enum
 * values. It also builds a lazily cached list of the two contract-location templates.
 * GetModeleDocPrintings creates each entry through CreateModeleDocPrinting, which takes its label
 * from GetLibelle. A new enum member therefore needs adding both to the switch and to the list
 * before it appears.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public class ModeleDocPrintingEnumTools
    {
        /// <summary>
        /// The list is built on the first GetModeleDocPrintings call and the same instance is
        /// returned afterwards. Anything a caller adds to or removes from it is seen by later
        /// callers.
        /// </summary>
        private static ModeleDocPrintingList m_ModeleDocPrintings = null;
        
        private ModeleDocPrintingEnumTools()
            : base()
        {
        }
        
        public static string GetLibelle(ModeleDocPrintingEnum value)
        {
            // Any value missing from this switch falls through and gets string.Empty rather than
            // an exception.
            switch (value)
            {
                case ModeleDocPrintingEnum.MasterContratLocation3Blocs:
                    return "Contrat Location 3 Blocs";

                case ModeleDocPrintingEnum.MasterContratLocation1Blocs:
                    return "Contrat Location 1 Blocs";
            }
            
            return string.Empty;
        }
        
        /// <summary>
        /// A null code, or one that matches no defined member, falls back to the enum value 0.
        /// </summary>
        public static ModeleDocPrintingEnum GetValue(short? value)
        {
            if (value != null)
            {
                if (Enum.IsDefined(typeof(ModeleDocPrintingEnum), value.Value))
                {
                    return (ModeleDocPrintingEnum)Enum.ToObject(typeof(ModeleDocPrintingEnum), value.Value);
                }
            }
            
            return (ModeleDocPrintingEnum)Enum.ToObject(typeof(ModeleDocPrintingEnum), 0);
        }
        
        private static ModeleDocPrinting CreateModeleDocPrinting(ModeleDocPrintingEnum IdModeleDocPrinting)
        {
            ModeleDocPrinting modele = new ModeleDocPrinting();
            // The enum is cast to short and then widened to int for the id.
            modele.id = (short)IdModeleDocPrinting;
            modele.Libelle = GetLibelle(IdModeleDocPrinting);
            return modele;
        }
        
        public static ModeleDocPrintingList GetModeleDocPrintings()
        {
            if (m_ModeleDocPrintings == null)
            {
                m_ModeleDocPrintings = new ModeleDocPrintingList();
                
                m_ModeleDocPrintings.Add(CreateModeleDocPrinting(ModeleDocPrintingEnum.MasterContratLocation3Blocs));
                m_ModeleDocPrintings.Add(CreateModeleDocPrinting(ModeleDocPrintingEnum.MasterContratLocation1Blocs));
            }
            
            return m_ModeleDocPrintings;
        }
    }
}
