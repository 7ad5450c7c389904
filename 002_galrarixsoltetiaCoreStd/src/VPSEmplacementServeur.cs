/*
 * Describes VPS server locations as id and label pairs derived from VPSEmplacementServeurEnum. The
 * static tools class turns enum values into labels and raw shorts back into enum values. On first
 * request it builds a cached list with one entry per listed location. Later calls return that same
 * list instance. The list type adds lookup by id.
 */
using System.Collections.Generic;
using System.Diagnostics;
using Newtonsoft.Json;

namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Plain id and label pair; it has no JsonProperty names, so it serializes under its C#
    /// property names.
    /// </summary>
    public class VPSEmplacementServeur
    {
        #region Private Attributes
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_IdEmplacement;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Libelle;

        #endregion Private Attributes

        #region Methods

        #region Properties

        public short IdEmplacement { get => m_IdEmplacement; set => m_IdEmplacement = value; }
        public string Libelle { get => m_Libelle; set => m_Libelle = value; }

        #endregion Properties

        #endregion Methods
    }

    public class VPSEmplacementServeurEnumTools
    {
        /// <summary>
        /// Stays null until the first GetVPSEmplacementServeurs call, then holds the one list every
        /// later caller receives.
        /// </summary>
        private static VPSEmplacementServeurList m_VPSEmplacementServeurs;
        #region Contructeurs

        /// <summary>
        /// Private constructor, so the class is used only through its static members.
        /// </summary>
        private VPSEmplacementServeurEnumTools() { }

        #endregion Contructeurs

        /// <summary>
        /// Maps each of the four listed enum members to its label; any other value gives
        /// string.Empty rather than throwing.
        /// </summary>
        public static string GetEmplacementServeur(VPSEmplacementServeurEnum value)
        {
            switch (value)
            {
                case VPSEmplacementServeurEnum.Strasbourg:
                    return "Strasbourg";
                case VPSEmplacementServeurEnum.Paris:
                    return "Paris";
                case VPSEmplacementServeurEnum.Dreux:
                    return "Dreux";
                case VPSEmplacementServeurEnum.IliadParis:
                    return "Iliad Paris";

                default:
                    return string.Empty;
            }
        }

        /// <summary>
        /// Null or an undefined number falls back to the enum value 0, made with Enum.ToObject even
        /// if 0 has no named member. A short equal to a defined member's value returns that member.
        /// </summary>
        public static VPSEmplacementServeurEnum GetValue(short? value)
        {
            if (value != null)
                if (System.Enum.IsDefined(typeof(VPSEmplacementServeurEnum), value))
                    return (VPSEmplacementServeurEnum)System.Enum.ToObject(typeof(VPSEmplacementServeurEnum), value);

            return (VPSEmplacementServeurEnum)System.Enum.ToObject(typeof(VPSEmplacementServeurEnum), 0);
        }

        /// <summary>
        /// Id is the enum's numeric value cast to short, and the label comes from
        /// GetEmplacementServeur, so id and label always describe the same member.
        /// </summary>
        private static VPSEmplacementServeur CreateVPSEmplacementServeur(VPSEmplacementServeurEnum IdVPSEmplacementServeur)
        {
            VPSEmplacementServeur VPSEmplacementServeur = new VPSEmplacementServeur();
            VPSEmplacementServeur.IdEmplacement = (short)IdVPSEmplacementServeur;
            VPSEmplacementServeur.Libelle = GetEmplacementServeur(IdVPSEmplacementServeur);

            return VPSEmplacementServeur;
        }

        public static VPSEmplacementServeurList GetVPSEmplacementServeurs()
        {
            // Built only once, in the order Strasbourg, Paris, Dreux, IliadParis, which fixes list
            // order. Because the same object is returned each time, a caller's Add or Remove
            // changes what later callers see.
            if (m_VPSEmplacementServeurs == null)
            {
                m_VPSEmplacementServeurs = new VPSEmplacementServeurList();
                m_VPSEmplacementServeurs.Add(CreateVPSEmplacementServeur(VPSEmplacementServeurEnum.Strasbourg));
                m_VPSEmplacementServeurs.Add(CreateVPSEmplacementServeur(VPSEmplacementServeurEnum.Paris));
                m_VPSEmplacementServeurs.Add(CreateVPSEmplacementServeur(VPSEmplacementServeurEnum.Dreux));
                m_VPSEmplacementServeurs.Add(CreateVPSEmplacementServeur(VPSEmplacementServeurEnum.IliadParis));
            }

            return m_VPSEmplacementServeurs;
        }

    }

    #region List
    public class VPSEmplacementServeurList : List<VPSEmplacementServeur>
    {
        #region Methods

        #region Constructors

        public VPSEmplacementServeurList() { }

        public VPSEmplacementServeurList(IEnumerable<VPSEmplacementServeur> collection)
            : base(collection)
        {
        }

        #endregion Constructors

        /// <summary>
        /// Linear scan through List.Find; it returns the first entry whose id matches, or null when
        /// none does.
        /// </summary>
        public VPSEmplacementServeur GetById(short idEmplacement)
        {
            return Find(it => it.IdEmplacement == idEmplacement);
        }

        #endregion Methods
    }

    #endregion List
}
