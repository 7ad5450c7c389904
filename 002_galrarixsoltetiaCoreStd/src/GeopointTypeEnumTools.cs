/*
 * Maps GeopointTypeEnum values to display strings and builds a list of GeopointType entries,
 * cached in a static field on first request. GetValue turns a nullable short code into an enum
 * value. CreateGeopointType pairs a code with its label from GetLibelle, and GetGeopointTypes
 * assembles the list from two such entries. The private constructor leaves only the static members
 * usable.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public class GeopointTypeEnumTools
    {
        private static GeopointTypeList m_GeopointTypes;
        
        private GeopointTypeEnumTools()
        {

        }
        /// <summary>
        /// Any enum value without a case gets an empty string rather than an exception.
        /// </summary>
        public static string GetLibelle(GeopointTypeEnum value)
        {
            string strResult = "";
            switch (value)
            {
                case GeopointTypeEnum.tous_les_types:
                    strResult = "Tous...";
                    break;
                case GeopointTypeEnum.point_livraison:
                    strResult = "Point de livraison";
                    break;
            }
            return strResult;
        }
        public static GeopointTypeEnum GetValue(short? value)
        {
            if (value.HasValue)
            {
                if (Enum.IsDefined(typeof(GeopointTypeEnum), value.Value) == true)
                {
                    return (GeopointTypeEnum)Enum.ToObject(typeof(GeopointTypeEnum), value.Value);
                }
            }
            // A null or undefined code falls back to the delivery point.
            return GeopointTypeEnum.point_livraison;
        }
        private static GeopointType CreateGeopointType(GeopointTypeEnum IdType)
        {
            GeopointType oGeopointType = new GeopointType();
            oGeopointType.IdType = (short)IdType;
            oGeopointType.Libelle = GetLibelle(IdType);

            return oGeopointType;
        }
        public static GeopointTypeList GetGeopointTypes()
        {
            // The list is built once, and every later call returns the same instance, so an item a
            // caller adds or removes remains for all later callers.
            if (m_GeopointTypes == null)
            {
                m_GeopointTypes = new GeopointTypeList();
                m_GeopointTypes.Add(CreateGeopointType(GeopointTypeEnum.tous_les_types));
                m_GeopointTypes.Add(CreateGeopointType(GeopointTypeEnum.point_livraison));
               
            }
            return m_GeopointTypes;
        }
    }
}
