/*
 * Static helpers that convert between ClientTypeEnum, its Int16 code and its display text. They
 * also build a list of ClientType entries for the particulier and professionnel values, in that
 * order. The sealed class with a private constructor can't be instantiated, so every member is
 * used statically.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public sealed class ClientTypeEnumTools
    {
        /// <summary>
        /// Built on the first call to GetClientTypes and then kept. Every caller gets this same
        /// instance, so entries added to or removed from it show up in later calls.
        /// </summary>
        static ClientTypeList m_ClientTypes;

        private ClientTypeEnumTools()
        {
        }

        public static string GetLibelle(ClientTypeEnum value)
        {
            switch (value) {
                case ClientTypeEnum.particulier:
                    return "Particulier";

                case ClientTypeEnum.professionnel:
                    return "Professionnel";

                default:
                    return string.Empty;
            }
        }

        /// <summary>
        /// A defined code returns its member. A null or undefined code, such as 9, falls back to
        /// the value 0.
        /// </summary>
        public static ClientTypeEnum GetValue(Int16? value)
        {
            if (value.HasValue) {
                if (Enum.IsDefined(typeof(ClientTypeEnum), value.Value)) {
                    return (ClientTypeEnum)Enum.ToObject(typeof(ClientTypeEnum), value.Value);
                }
            }

            return (ClientTypeEnum)Enum.ToObject(typeof(ClientTypeEnum), 0);
        }

        /// <summary>
        /// Casts the enum back to Int16 for the code and takes the label from GetLibelle, so code
        /// and text always match.
        /// </summary>
        static ClientType CreateClientType(ClientTypeEnum IdClientType)
        {
            ClientType clientTypeElt = new ClientType();
            clientTypeElt.IdClientType = (Int16)IdClientType;
            clientTypeElt.Libelle = GetLibelle(IdClientType);
            return clientTypeElt;
        }

        public static ClientTypeList GetClientTypes()
        {

            if (m_ClientTypes == null) {
                m_ClientTypes = new ClientTypeList();
                m_ClientTypes.Add(CreateClientType(ClientTypeEnum.particulier));
                m_ClientTypes.Add(CreateClientType(ClientTypeEnum.professionnel));

            }


            return m_ClientTypes;

        }

    }
}
