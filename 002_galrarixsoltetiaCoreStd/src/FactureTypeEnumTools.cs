/*
 * Converts FactureTypeEnum values to and from their labels and numeric codes, and builds a lazily
 * cached list of FactureType objects for the five known types. GetFactureTypes relies on
 * CreateFactureType, which gets each label from GetLibelle, so a new enum member needs a case in
 * GetLibelle and an entry in the list.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Types de factures
    /// </summary>
    public sealed class FactureTypeEnumTools
    {
        #region constructeurs

        /// <summary>
        /// Private constructor: the class exposes only static members and cannot be instantiated.
        /// </summary>
        private FactureTypeEnumTools() { }
        #endregion 
        #region methodes statiques

	    public static string GetLibelle(FactureTypeEnum value)
	    {
		    switch (value)
		    {
			    case FactureTypeEnum.Facture: return "Facture";
                case FactureTypeEnum.Avoir: return "Avoir";
			    case FactureTypeEnum.Devis: return "Devis";
                case FactureTypeEnum.FactureAcompte: return "Facture d'acompte";
                case FactureTypeEnum.ContratLocation: return "Contrat Location";
			// An enum value with no case here yields String.Empty rather than an exception.
			default: return String.Empty;																																	
		}																																						
	}																																										

        /// <summary>
        /// Converts a nullable Int16 code to the enum. Null and undefined codes both fall back to
        /// the member with value 0.
        /// </summary>
        public static FactureTypeEnum GetValue(Int16? value)
        {
            if (value.HasValue)
            {
                // Enum.IsDefined is given a boxed Int16, so this works only if FactureTypeEnum's
                // underlying type is short; otherwise the call throws ArgumentException.
                if (Enum.IsDefined(typeof(FactureTypeEnum), value.Value))
                {
                    return (FactureTypeEnum)Enum.ToObject(typeof(FactureTypeEnum), value.Value);
                }
            }
            // Fallback for null or unknown input. If no member is defined as 0, the result is an
            // unnamed enum value of 0.
            return (FactureTypeEnum)Enum.ToObject(typeof(FactureTypeEnum), 0);
        }

        #endregion																																																										
        #region liste des types
        private static FactureType CreateFactureType(FactureTypeEnum Id)
        {
            FactureType item = new FactureType();
            // Stores the enum's numeric value as the type Id, so FactureTypeList.GetById can look
            // it up with the same short code.
            item.Id = (Int16)Id;
            item.Libelle = GetLibelle(Id);
            return item;
	    }																																						
	
	    /// <summary>
	    /// Stays null until the first GetFactureTypes call, which fills it.
	    /// </summary>
	    private static FactureTypeList m_FactureTypes;																																						
	
	    // <summary>
	    // GetFactureTypes
	    // </summary>
	    public static FactureTypeList GetFactureTypes()
	    {
            // The list is built once; later calls return that same instance, so any change a
            // caller makes to it is seen by every later caller.
            if (m_FactureTypes == null)
            {
                m_FactureTypes = new FactureTypeList()
                            {
                                CreateFactureType(FactureTypeEnum.Facture),
                                CreateFactureType(FactureTypeEnum.Avoir),
                                CreateFactureType(FactureTypeEnum.Devis),
                                CreateFactureType(FactureTypeEnum.FactureAcompte),
                                CreateFactureType(FactureTypeEnum.ContratLocation)
                            };
            }
		    return m_FactureTypes;
	    }																																						
        #endregion
    }																																										

}
