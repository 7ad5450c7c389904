/*
 * Converts TravelEtapeTypeEnum values to display labels and nullable short codes back to enum
 * values. It also builds a list of TravelEtapeType entries, cached in a static field after the
 * first request. The private constructor leaves only the static members usable.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public class TravelEtapeTypeEnumTools
    {
        private static TravelEtapeTypeList m_TravelEtapeTypes;


        private TravelEtapeTypeEnumTools()
        {

        }

        /// <summary>
        /// An enum value with no case returns an empty label rather than throwing.
        /// </summary>
        public static string GetLibelle(TravelEtapeTypeEnum value)
        {
            string strResult = "";
            switch (value)
            {
                case TravelEtapeTypeEnum.TousLesTypes:
                    strResult = "Tous...";
                    break;
                case TravelEtapeTypeEnum.TrajetAllerArriveeChezClient:
                    strResult = "Trajet aller - arrivée chez le client";
                    break;
                case TravelEtapeTypeEnum.TrajetRetourDepartClient:
                    strResult = "Trajet retour - départ de chez le client";
                    break;
                case TravelEtapeTypeEnum.Divers:
                    strResult = "Trajet divers";
                    break;

            }
            return strResult;
        }
        public static TravelEtapeTypeEnum GetValue(short? value)
        {
            if (value.HasValue)
            {
                if (Enum.IsDefined(typeof(TravelEtapeTypeEnum), value.Value) == true)
                {
                    return (TravelEtapeTypeEnum)Enum.ToObject(typeof(TravelEtapeTypeEnum), value.Value);
                }
            }
            // A null code, or one that is not a defined member, falls back to the enum value whose
            // underlying number is 0. For example, GetValue(null) returns that value.
            return (TravelEtapeTypeEnum)Enum.ToObject(typeof(TravelEtapeTypeEnum), 0);
        }

        private static TravelEtapeType CreateTravelEtapeType(TravelEtapeTypeEnum IdType)
        {
            TravelEtapeType oTravelEtapeType = new TravelEtapeType();
            oTravelEtapeType.IdType = (short)IdType;
            oTravelEtapeType.Libelle = GetLibelle(IdType);

            return oTravelEtapeType;
        }
        /// <summary>
        /// The list holds the entries added below and is built once. Later calls return the same
        /// instance, so changes a caller makes persist for every later caller.
        /// </summary>
        public static TravelEtapeTypeList GetTravelEtapeTypes()
        {
            if (m_TravelEtapeTypes == null)
            {
                m_TravelEtapeTypes = new TravelEtapeTypeList();
                m_TravelEtapeTypes.Add(CreateTravelEtapeType(TravelEtapeTypeEnum.TousLesTypes));
                m_TravelEtapeTypes.Add(CreateTravelEtapeType(TravelEtapeTypeEnum.TrajetAllerArriveeChezClient));
                m_TravelEtapeTypes.Add(CreateTravelEtapeType(TravelEtapeTypeEnum.Divers));
            }
            return m_TravelEtapeTypes;
        }

    }
}
