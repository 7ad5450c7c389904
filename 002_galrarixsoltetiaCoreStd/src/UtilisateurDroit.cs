/*
 * Describes one user's permissions as a flat record of boolean flags, and provides helpers that
 * turn a permission value into French display text. UtilisateurDroit keeps a record key, a user id
 * and one flag per right, in this order: global rights, then show, create, update and delete
 * rights for Evt, Item, Client and Chantier, then print and billing rights. Each property is bound
 * to a fixed JSON key through Newtonsoft.Json attributes. UtilisateurDroitEnumTools works on
 * UtilisateurDroitEnum values instead: GetValue turns a stored short into an enum value, and
 * GetLibelle and GetMessageErreurDroitInsufisant give its label and its refusal message. Nothing
 * in this file tests a flag; callers read the flags and decide.
 */
using Newtonsoft.Json;
using System;
using System.Diagnostics;
using System.Drawing.Drawing2D;
using System.Reflection;

namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Every flag starts false and both ids start at 0. A freshly built instance therefore grants
    /// nothing, and after deserialization any right whose key is absent from the JSON stays false.
    /// </summary>
    public class UtilisateurDroit
    {

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdKey = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_IdUtilisateur = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_IsUserRegister = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_IsAdmin = false;
        /// <summary>
        /// The seven flags from m_CanShow to m_CanFacturation are the broad rights that GetLibelle
        /// labels "Peut tout ...". Nothing in this class makes them switch on, imply or override
        /// the finer per-area flags below; each is stored on its own.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_CanShow = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_CanCreate = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_canUpdate = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_CanDelete = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_CanPrint = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_CanParam = false;
        /// <summary>
        /// Backs the CanFact property and the JSON key userDroitCanFact. The field, the property
        /// and the key carry three different names, so search for all three when tracing billing
        /// rights.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_CanFacturation = false;
        /// <summary>
        /// Four groups of four flags follow. Each group gives the show, create, update and delete
        /// rights for one kind of record: first Evt, then Item, then Client, then Chantier. Keep
        /// that order when adding an area, so the fields, properties and enum switch cases line up.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_CanShowEvt = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_CanCreateEvt = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_CanUpdateEvt = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_CanDeleteEvt = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_CanShowItem = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_CanCreateItem = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_CanUpdateItem = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_CanDeleteItem = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_CanShowClient = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_CanCreateClient = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_CanUpdateClient = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_CanDeleteClient = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_CanShowChantier = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_CanCreateChantier = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_CanUpdateChantier = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_CanDeleteChantier = false;
        /// <summary>
        /// Three print rights. Each backs a CanPrint property, but the enum value matching
        /// m_CanPrintContratLoc is named CanPrintContrat in the tools below.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_CanPrintContratLoc = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_CanPrintRapport = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_CanPrintPlanning = false;
        /// <summary>
        /// Five billing rights. The first two are written to JSON as userDroitCanTarifItem and
        /// userDroitCanTarifEvt, without "Fact" in the key, while their properties keep it.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_CanFactTarifItem = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_CanFactTarifEvt = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_CanFactLigneManuelle = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_CanFactPeriodeNonFacturee = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_CanFactCaution = false;





        #region Getter Setter


        /// <summary>
        /// Each JsonProperty fixes the JSON key independently of the C# name. Renaming a property
        /// therefore keeps the wire format, while editing a PropertyName string stops existing JSON
        /// from filling that property, which then stays at its default. Example: {"userDroitIdKey":
        /// 7, "userDroitCanShow": true} deserializes to IdKey 7, CanShow true and every other flag
        /// false.
        /// </summary>
        [JsonProperty(PropertyName = "userDroitIdKey")]
        public Int32 IdKey
        {
            get { return m_IdKey; }
            set { m_IdKey = value; }
        }

        /// <summary>
        /// Typed short on the wire as well as in memory, matching m_IdUtilisateur and the short
        /// parameter of GetDroitByIdUtilisateur.
        /// </summary>
        [JsonProperty(PropertyName = "userDroitIdUser")]
        public short IdUtilisateur
        {
            get { return m_IdUtilisateur; }
            set { m_IdUtilisateur = value; }
        }

        /// <summary>
        /// Serialized as userDroitIsUserRegister; GetLibelle labels the matching enum value "Est
        /// Proprietaire".
        /// </summary>
        [JsonProperty(PropertyName = "userDroitIsUserRegister")]
        public bool IsUserRegister
        {
            get { return m_IsUserRegister; }
            set { m_IsUserRegister = value; }
        }

        /// <summary>
        /// Stored independently of every Can flag: setting IsAdmin to true changes no other
        /// property here. Any rule that lets an administrator pass a check has to be applied by the
        /// code that reads these flags.
        /// </summary>
        [JsonProperty(PropertyName = "userDroitIsAdmin")]
        public bool IsAdmin
        {
            get { return m_IsAdmin; }
            set { m_IsAdmin = value; }
        }

        /// <summary>
        /// First of the global rights. GetMessageErreurDroitInsufisant gives CanShow and CanShowEvt
        /// a "visualiser cette partie du logiciel" refusal instead of the generic one.
        /// </summary>
        [JsonProperty(PropertyName = "userDroitCanShow")]
        public bool CanShow
        {
            get { return m_CanShow; }
            set { m_CanShow = value; }
        }

        [JsonProperty(PropertyName = "userDroitCanCreate")]
        public bool CanCreate
        {
            get { return m_CanCreate; }
            set { m_CanCreate = value; }
        }

        /// <summary>
        /// Reads and writes m_canUpdate; the JSON key follows the property name,
        /// userDroitCanUpdate.
        /// </summary>
        [JsonProperty(PropertyName = "userDroitCanUpdate")]
        public bool CanUpdate
        {
            get { return m_canUpdate; }
            set { m_canUpdate = value; }
        }

        [JsonProperty(PropertyName = "userDroitCanDelete")]
        public bool CanDelete
        {
            get { return m_CanDelete; }
            set { m_CanDelete = value; }
        }

        /// <summary>
        /// Declared before CanPrint here, although its field comes after m_CanPrint; the pairing
        /// between fields and properties is by name, not by position.
        /// </summary>
        [JsonProperty(PropertyName = "userDroitCanParam")]
        public bool CanParam
        {
            get { return m_CanParam; }
            set { m_CanParam = value; }
        }

        [JsonProperty(PropertyName = "userDroitCanPrint")]
        public bool CanPrint
        {
            get { return m_CanPrint; }
            set { m_CanPrint = value; }
        }

        /// <summary>
        /// JSON key userDroitCanFact, stored in m_CanFacturation; the matching enum value is
        /// CanFact, labelled "Peut tout Facturer".
        /// </summary>
        [JsonProperty(PropertyName = "userDroitCanFact")]
        public bool CanFact
        {
            get { return m_CanFacturation; }
            set { m_CanFacturation = value; }
        }

        /// <summary>
        /// Evt group, with keys userDroitCanShowEvt to userDroitCanDeleteEvt. Each property only
        /// passes its value through; nothing requires CanShowEvt to be true before the create,
        /// update or delete flags can be set.
        /// </summary>
        [JsonProperty(PropertyName = "userDroitCanShowEvt")]
        public bool CanShowEvt
        {
            get
            {
                return m_CanShowEvt;
            }
            set
            {
                m_CanShowEvt = value;
            }
        }

        [JsonProperty(PropertyName = "userDroitCanCreateEvt")]
        public bool CanCreateEvt
        {
            get
            {
                return m_CanCreateEvt;
            }
            set
            {
                m_CanCreateEvt = value;
            }
        }

        [JsonProperty(PropertyName = "userDroitCanUpdateEvt")]
        public bool CanUpdateEvt
        {
            get
            {
                return m_CanUpdateEvt;
            }
            set
            {
                m_CanUpdateEvt = value;
            }
        }

        [JsonProperty(PropertyName = "userDroitCanDeleteEvt")]
        public bool CanDeleteEvt
        {
            get
            {
                return m_CanDeleteEvt;
            }
            set
            {
                m_CanDeleteEvt = value;
            }
        }

        /// <summary>
        /// Item group; GetLibelle calls these "élément loué", and the refusal messages speak of
        /// "élément".
        /// </summary>
        [JsonProperty(PropertyName = "userDroitCanShowItem")]
        public bool CanShowItem
        {
            get
            {
                return m_CanShowItem;
            }
            set
            {
                m_CanShowItem = value;
            }
        }

        [JsonProperty(PropertyName = "userDroitCanCreateItem")]
        public bool CanCreateItem
        {
            get
            {
                return m_CanCreateItem;
            }
            set
            {
                m_CanCreateItem = value;
            }
        }

        [JsonProperty(PropertyName = "userDroitCanUpdateItem")]
        public bool CanUpdateItem
        {
            get
            {
                return m_CanUpdateItem;
            }
            set
            {
                m_CanUpdateItem = value;
            }
        }

        [JsonProperty(PropertyName = "userDroitCanDeleteItem")]
        public bool CanDeleteItem
        {
            get
            {
                return m_CanDeleteItem;
            }
            set
            {
                m_CanDeleteItem = value;
            }
        }

        /// <summary>
        /// Client group; each property maps one to one onto its field and onto a userDroit...Client
        /// key.
        /// </summary>
        [JsonProperty(PropertyName = "userDroitCanShowClient")]
        public bool CanShowClient
        {
            get
            {
                return m_CanShowClient;
            }
            set
            {
                m_CanShowClient = value;
            }
        }

        [JsonProperty(PropertyName = "userDroitCanCreateClient")]
        public bool CanCreateClient
        {
            get
            {
                return m_CanCreateClient;
            }
            set
            {
                m_CanCreateClient = value;
            }
        }

        [JsonProperty(PropertyName = "userDroitCanUpdateClient")]
        public bool CanUpdateClient
        {
            get
            {
                return m_CanUpdateClient;
            }
            set
            {
                m_CanUpdateClient = value;
            }
        }

        [JsonProperty(PropertyName = "userDroitCanDeleteClient")]
        public bool CanDeleteClient
        {
            get
            {
                return m_CanDeleteClient;
            }
            set
            {
                m_CanDeleteClient = value;
            }
        }

        /// <summary>
        /// Chantier group; the JSON keys keep the capital C, as in userDroitCanShowChantier.
        /// </summary>
        [JsonProperty(PropertyName = "userDroitCanShowChantier")]
        public bool CanShowChantier
        {
            get
            {
                return m_CanShowChantier;
            }
            set
            {
                m_CanShowChantier = value;
            }
        }

        [JsonProperty(PropertyName = "userDroitCanCreateChantier")]
        public bool CanCreateChantier
        {
            get
            {
                return m_CanCreateChantier;
            }
            set
            {
                m_CanCreateChantier = value;
            }
        }

        [JsonProperty(PropertyName = "userDroitCanUpdateChantier")]
        public bool CanUpdateChantier
        {
            get
            {
                return m_CanUpdateChantier;
            }
            set
            {
                m_CanUpdateChantier = value;
            }
        }

        [JsonProperty(PropertyName = "userDroitCanDeleteChantier")]
        public bool CanDeleteChantier
        {
            get
            {
                return m_CanDeleteChantier;
            }
            set
            {
                m_CanDeleteChantier = value;
            }
        }

        /// <summary>
        /// Key userDroitCanPrintContratLoc, but the enum value is CanPrintContrat, so a search on
        /// one name will not find the other.
        /// </summary>
        [JsonProperty(PropertyName = "userDroitCanPrintContratLoc")]
        public bool CanPrintContratLoc
        {
            get
            {
                return m_CanPrintContratLoc;
            }
            set
            {
                m_CanPrintContratLoc = value;
            }
        }

        [JsonProperty(PropertyName = "userDroitCanPrintRapport")]
        public bool CanPrintRapport
        {
            get
            {
                return m_CanPrintRapport;
            }
            set
            {
                m_CanPrintRapport = value;
            }
        }

        [JsonProperty(PropertyName = "userDroitCanPrintPlanning")]
        public bool CanPrintPlanning
        {
            get
            {
                return m_CanPrintPlanning;
            }
            set
            {
                m_CanPrintPlanning = value;
            }
        }

        /// <summary>
        /// JSON producers and consumers must use userDroitCanTarifItem; a payload using the
        /// property name CanFactTarifItem is not matched to this key.
        /// </summary>
        [JsonProperty(PropertyName = "userDroitCanTarifItem")]
        public bool CanFactTarifItem
        {
            get
            {
                return m_CanFactTarifItem;
            }
            set
            {
                m_CanFactTarifItem = value;
            }
        }

        /// <summary>
        /// Likewise serialized as userDroitCanTarifEvt rather than under the property name.
        /// </summary>
        [JsonProperty(PropertyName = "userDroitCanTarifEvt")]
        public bool CanFactTarifEvt
        {
            get
            {
                return m_CanFactTarifEvt;
            }
            set
            {
                m_CanFactTarifEvt = value;
            }
        }

        /// <summary>
        /// Pairs with the enum value CanFactLigneFactureManuelle, whose name is longer than this
        /// property's.
        /// </summary>
        [JsonProperty(PropertyName = "userDroitCanFactLigneManuelle")]
        public bool CanFactLigneManuelle
        {
            get
            {
                return m_CanFactLigneManuelle;
            }
            set
            {
                m_CanFactLigneManuelle = value;
            }
        }

        [JsonProperty(PropertyName = "userDroitCanFactPeriodeNonFacturee")]
        public bool CanFactPeriodeNonFacturee
        {
            get
            {
                return m_CanFactPeriodeNonFacturee;
            }
            set
            {
                m_CanFactPeriodeNonFacturee = value;
            }
        }

        /// <summary>
        /// Last right in the record; a new right needs a field, a property with its own JSON key,
        /// and a case in both switches of UtilisateurDroitEnumTools.
        /// </summary>
        [JsonProperty(PropertyName = "userDroitCanFactCaution")]
        public bool CanFactCaution
        {
            get
            {
                return m_CanFactCaution;
            }
            set
            {
                m_CanFactCaution = value;
            }
        }

        #endregion







    }

    /// <summary>
    /// Static helpers only: the private constructor prevents instances and sealed prevents
    /// subclasses.
    /// </summary>
    public sealed class UtilisateurDroitEnumTools
    {
        private UtilisateurDroitEnumTools() { }

        /// <summary>
        /// Maps each listed permission to its French label. Any value without a case falls to
        /// default and yields an empty string, so a caller showing labels should treat empty as
        /// unknown. Example: GetLibelle(UtilisateurDroitEnum.CanShowClient) returns "Peut voir
        /// client".
        /// </summary>
        public static String GetLibelle(UtilisateurDroitEnum value)
        {
            switch (value)
            {
                // IsUserRegister is shown as "Est Proprietaire", not by a wording based on its
                // name.
                case UtilisateurDroitEnum.IsUserRegister: return "Est Proprietaire";
                case UtilisateurDroitEnum.IsAdmin: return "Est Administrateur";
                // The global rights are worded with "tout", to set them apart from the per-area
                // rights that follow.
                case UtilisateurDroitEnum.CanShow: return "Peut tout voir";
                case UtilisateurDroitEnum.CanCreate: return "Peut tout créer";
                case UtilisateurDroitEnum.CanUpdate: return "Peut tout modifier";
                case UtilisateurDroitEnum.CanDelete: return "Peut tout supprimer";
                case UtilisateurDroitEnum.CanPrint: return "Peut tout imprimer";
                case UtilisateurDroitEnum.CanParam: return "Peut tout paramétrer";
                case UtilisateurDroitEnum.CanFact: return "Peut tout Facturer";


                // The per-area rights come in the same order as the fields: show, create, update,
                // delete for Evt, Item, Client and Chantier.
                case UtilisateurDroitEnum.CanShowEvt: return "Peut voir évenement";
                case UtilisateurDroitEnum.CanCreateEvt: return "Peut créer évenement";
                case UtilisateurDroitEnum.CanUpdateEvt: return "Peut modifier évenement";
                case UtilisateurDroitEnum.CanDeleteEvt: return "Peut supprimer évenement";

                case UtilisateurDroitEnum.CanShowItem: return "Peut voir élément loué";
                case UtilisateurDroitEnum.CanCreateItem: return "Peut créer élément loué";
                case UtilisateurDroitEnum.CanUpdateItem: return "Peut modifier élément loué";
                case UtilisateurDroitEnum.CanDeleteItem: return "Peut supprimer élément loué";

                case UtilisateurDroitEnum.CanShowClient: return "Peut voir client";
                case UtilisateurDroitEnum.CanCreateClient: return "Peut créer client";
                case UtilisateurDroitEnum.CanUpdateClient: return "Peut modifier client";
                case UtilisateurDroitEnum.CanDeleteClient: return "Peut supprimer client";

                case UtilisateurDroitEnum.CanShowChantier: return "Peut voir Chantier";
                case UtilisateurDroitEnum.CanCreateChantier: return "Peut créer Chantier";
                case UtilisateurDroitEnum.CanUpdateChantier: return "Peut modifier Chantier";
                case UtilisateurDroitEnum.CanDeleteChantier: return "Peut supprimer Chantier";

                // CanPrintContrat here corresponds to the CanPrintContratLoc property.
                case UtilisateurDroitEnum.CanPrintContrat: return "Peut imprimer contrat location";
                case UtilisateurDroitEnum.CanPrintRapport: return "Peut imprimer rapport et statistiques";
                case UtilisateurDroitEnum.CanPrintPlanning: return "Peut imprimer planning";

                // The billing labels describe changing prices or creating lines and periods,
                // matching the five CanFact properties in order.
                case UtilisateurDroitEnum.CanFactTarifItem: return "Peut modifier tarification éléments louables";
                case UtilisateurDroitEnum.CanFactTarifEvt: return "Peut modifier tarification évenements";
                case UtilisateurDroitEnum.CanFactLigneFactureManuelle: return "Peut créer des lignes de facture manuelles";
                case UtilisateurDroitEnum.CanFactPeriodeNonFacturee: return "Peut créer des périodes non facturées";
                case UtilisateurDroitEnum.CanFactCaution: return "Peut créer des cautions - accompte - ahrres";


                default: return string.Empty;
            }
        }

        /// <summary>
        /// Converts a stored short into the enum. A non-null value that Enum.IsDefined accepts
        /// comes back as that enum value; a null, or a value IsDefined does not accept, falls
        /// through to the fallback below. Example: GetValue(null) returns the same result as
        /// casting 0 to UtilisateurDroitEnum.
        /// </summary>
        public static UtilisateurDroitEnum GetValue(Nullable<short> value)
        {
            if (value != null)
            {
                if (Enum.IsDefined(typeof(UtilisateurDroitEnum), value.Value))
                {
                    return (UtilisateurDroitEnum)Enum.ToObject(typeof(UtilisateurDroitEnum), value.Value);
                }
            }


            // Enum.ToObject with 0 gives the enum's zero value whether or not a member is named
            // for it, so this fallback does not depend on how the enum numbers its members.
            return (UtilisateurDroitEnum)Enum.ToObject(typeof(UtilisateurDroitEnum), 0);
        }

        /// <summary>
        /// Returns the refusal text shown when a right is missing. Unlike GetLibelle, its default
        /// is the generic message, so a value without a case still gets readable text rather than
        /// an empty string.
        /// </summary>
        public static String GetMessageErreurDroitInsufisant(UtilisateurDroitEnum value)
        {
            switch (value)
            {
                // Most global rights share the generic "accéder à cette fonctionnalité" message;
                // among them, only CanShow gets the "visualiser" wording.
                case UtilisateurDroitEnum.IsUserRegister: return "Vos droits sont insuffisants pour accéder à cette fonctionnalité";
                case UtilisateurDroitEnum.IsAdmin: return "Vos droits sont insuffisants pour accéder à cette fonctionnalité";
                case UtilisateurDroitEnum.CanShow: return "Vos droits sont insuffisants pour visualiser cette partie du logiciel";
                case UtilisateurDroitEnum.CanCreate: return "Vos droits sont insuffisants pour accéder à cette fonctionnalité";
                case UtilisateurDroitEnum.CanUpdate: return "Vos droits sont insuffisants pour accéder à cette fonctionnalité";
                case UtilisateurDroitEnum.CanDelete: return "Vos droits sont insuffisants pour accéder à cette fonctionnalité";
                case UtilisateurDroitEnum.CanPrint: return "Vos droits sont insuffisants pour accéder à cette fonctionnalité";
                case UtilisateurDroitEnum.CanParam: return "Vos droits sont insuffisants pour accéder à cette fonctionnalité";
                case UtilisateurDroitEnum.CanFact: return "Vos droits sont insuffisants pour accéder à cette fonctionnalité";


                case UtilisateurDroitEnum.CanShowEvt: return "Vos droits sont insuffisants pour visualiser cette partie du logiciel";
                case UtilisateurDroitEnum.CanCreateEvt: return "Vos droits sont insuffisants pour accéder à cette fonctionnalité";
                case UtilisateurDroitEnum.CanUpdateEvt: return "Vos droits sont insuffisants pour accéder à cette fonctionnalité";
                case UtilisateurDroitEnum.CanDeleteEvt: return "Vos droits sont insuffisants pour accéder à cette fonctionnalité";

                // The Item, Client and Chantier cases name both the action and the kind of record,
                // so the user sees which right is missing.
                case UtilisateurDroitEnum.CanShowItem: return "Vos droits sont insuffisants pour visualiser cet élément";
                case UtilisateurDroitEnum.CanCreateItem: return "Vos droits sont insuffisants pour créer un nouvel élément";
                case UtilisateurDroitEnum.CanUpdateItem: return "Vos droits sont insuffisants pour modifier élément";
                case UtilisateurDroitEnum.CanDeleteItem: return "Vos droits sont insuffisants pour supprimer élément";

                case UtilisateurDroitEnum.CanShowClient: return "Vos droits sont insuffisants pour visualiser les clients";
                case UtilisateurDroitEnum.CanCreateClient: return "Vos droits sont insuffisants pour créer un nouveau client";
                case UtilisateurDroitEnum.CanUpdateClient: return "Vos droits sont insuffisants pour modifier un client";
                case UtilisateurDroitEnum.CanDeleteClient: return "Vos droits sont insuffisants pour supprimer un client";

                case UtilisateurDroitEnum.CanShowChantier: return "Vos droits sont insuffisants pour visualiser les Chantiers";
                case UtilisateurDroitEnum.CanCreateChantier: return "Vos droits sont insuffisants pour créer un nouveau Chantier";
                case UtilisateurDroitEnum.CanUpdateChantier: return "Vos droits sont insuffisants pour modifier un Chantier";
                case UtilisateurDroitEnum.CanDeleteChantier: return "Vos droits sont insuffisants pour supprimer un Chantier";

                // Here the print cases are listed Contrat, Planning, Rapport, unlike in
                // GetLibelle; case order has no effect in a switch.
                case UtilisateurDroitEnum.CanPrintContrat: return "Vos droits sont insuffisants pour accéder à cette fonctionnalité";
                case UtilisateurDroitEnum.CanPrintPlanning: return "Vos droits sont insuffisants pour accéder à cette fonctionnalité";
                case UtilisateurDroitEnum.CanPrintRapport: return "Vos droits sont insuffisants pour accéder à cette fonctionnalité";

                // Each billing refusal names the area being managed: item prices, Evt pricing,
                // manual invoice lines, non-billed periods or deposits.
                case UtilisateurDroitEnum.CanFactTarifItem: return "Vos droits sont insuffisants pour gérer le tarifs des éléments louables";
                case UtilisateurDroitEnum.CanFactTarifEvt: return "Vos droits sont insuffisants pour gérer la tarification des évenements plannifiés";
                case UtilisateurDroitEnum.CanFactLigneFactureManuelle: return "Vos droits sont insuffisants pour gérer les lignes de facture manuelles";
                case UtilisateurDroitEnum.CanFactPeriodeNonFacturee: return "Vos droits sont insuffisants pour gérer les périodes non facturées";
                case UtilisateurDroitEnum.CanFactCaution: return "Vos droits sont insuffisants pour gérer les caution - accomptes - ahrres";


                // Returns the same text as the generic cases above, so an unlisted value reads
                // like any other general refusal.
                default:
                    return "Vos droits sont insuffisants pour accéder à cette fonctionnalité";
            }
        }
    }
}
