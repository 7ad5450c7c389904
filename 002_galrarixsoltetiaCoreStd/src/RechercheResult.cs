/*
 * Holds one search hit, which may carry a client, a light item or an event, together with its id,
 * a numeric type, a text type and a label. Newtonsoft.Json attributes set the JSON key used for
 * each property.
 */
using Newtonsoft.Json;

namespace galrarix.soltetia.CoreStd
{
    public class RechercheResult
    {
        private int m_IdResult;
        private short m_TypeResult;
        private string m_strTypeResult;
        private string m_Libelle;
        private Client m_Client;
        private ItemLight m_Item;
        private Evenement m_Evt;

        // Recherche Client / Item / Evenement
        [JsonProperty(PropertyName = "idResult")]
        public int IdResult { get { return m_IdResult; } set { m_IdResult = value; } }

        /// <summary>
        /// The JSON key is "idTypeResult" while the property is named TypeResult, so JSON consumers
        /// must use that key.
        /// </summary>
        [JsonProperty(PropertyName = "idTypeResult")]
        public short TypeResult { get { return m_TypeResult; } set { m_TypeResult = value; } }
        [JsonProperty(PropertyName = "strTypeResult")]
        public string StrTypeResult { get { return m_strTypeResult; } set { m_strTypeResult = value; } }
        [JsonProperty(PropertyName = "libelle")]
        public string Libelle { get { return m_Libelle; } set { m_Libelle = value; } }

        [JsonProperty(PropertyName = "client")]
        public Client Client { get { return m_Client; } set { m_Client = value; } }

        [JsonProperty(PropertyName = "item")]
        public ItemLight Item { get { return m_Item; } set { m_Item = value; } }

        [JsonProperty(PropertyName = "evenement")]
        public Evenement Evt { get { return m_Evt; } set { m_Evt = value; } }

    }

}
