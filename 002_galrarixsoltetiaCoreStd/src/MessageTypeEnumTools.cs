/*
 * Maps MessageTypeEnum values to display labels and stored short codes back to enum values, and
 * builds a cached list of MessageType entries from those labels.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
	public class MessageTypeEnumTools
    {
        /// <summary>
        /// Filled on the first GetMessageTypes call and then shared by all callers for the life of
        /// the process.
        /// </summary>
        private static MessageTypeList m_MessageTypes;
        /// <summary>
        /// Private so the class is used only through its static members.
        /// </summary>
        private MessageTypeEnumTools()
        {
        }
        
        public static String GetLibelle(MessageTypeEnum value)
        {
            switch (value)
            {
                case MessageTypeEnum.SaisieUtilisateur:
                    return "Saisie utilisateur";
                case MessageTypeEnum.Location:
                    return "Location";
                case MessageTypeEnum.Livraison:
                    return "Livraison";
                case MessageTypeEnum.Alarme:
                    return "Alarme";
                case MessageTypeEnum.RapportProlongationAutoLoc:
                    return "Rapport prolongation loc";
            }
            // Reached for any enum value not among the five cases above, so such a value gets an
            // empty label.
            return String.Empty;
        }

        public static MessageTypeEnum GetValue(short? value)
        {
            // A null code, or one outside the defined values, yields the enum member with value 0
            // instead of an error.
            if (value == null || Enum.IsDefined(typeof(MessageTypeEnum), value.Value) == false)
                return (MessageTypeEnum)Enum.ToObject(typeof(MessageTypeEnum), 0);
            return (MessageTypeEnum)Enum.ToObject(typeof(MessageTypeEnum), value.Value);
        }

        private static MessageType CreateMessageType(MessageTypeEnum IdMessageType)
        {
            MessageType result = new MessageType();
            result.IdMessageType = ((short)IdMessageType);
            result.Libelle = GetLibelle(IdMessageType);
            return result;
        }

        /// <summary>
        /// Returns the same list instance on every call, so items a caller adds or removes are seen
        /// by later callers.
        /// </summary>
        public static MessageTypeList GetMessageTypes()
        {
            if (m_MessageTypes == null)
            {
                m_MessageTypes = new MessageTypeList();
                m_MessageTypes.Add(CreateMessageType(MessageTypeEnum.SaisieUtilisateur));
                m_MessageTypes.Add(CreateMessageType(MessageTypeEnum.Location));
                m_MessageTypes.Add(CreateMessageType(MessageTypeEnum.Livraison));
                m_MessageTypes.Add(CreateMessageType(MessageTypeEnum.Alarme));
                m_MessageTypes.Add(CreateMessageType(MessageTypeEnum.RapportProlongationAutoLoc));
            }
            return m_MessageTypes;
        }

    }
}
