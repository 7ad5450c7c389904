/*
 * Holds a Client, a Location, a Livraison and an Alarme object alongside plain text fields, and
 * turns some of those text fields into labelled multi-line blocks. Most properties just read or
 * write their backing field. strInfosLivraison and strTarificationLocLivr build a fresh string on
 * each read from the address, vehicle, contact, remark and pricing fields. Those fields start as
 * null, so callers must assign them, even if only to an empty string, before reading either
 * computed property.
 */
namespace galrarix.soltetia.CoreStd {
    using System;
    using System.Diagnostics;
    using System.Linq;
    using System.Text;
    using System.Xml.Serialization;

    #region InfosEvtSelected

    public class InfosEvtSelected {

        #region variables d'instances

        [DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private Client m_Client;
        [DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_TypeAndDateEvent;
        [DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private Location m_Location;
        /// <summary>
        /// Feeds the first block of strTarificationLocLivr, which calls Trim on it, so it must be
        /// non-null before that property is read.
        /// </summary>
        [DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_strTarificationLoc;
        [DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_strListeItemAccessoiresLoues;
        [DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_strDateLocation;
        [DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_strClient;
        private string m_strCaution;
        private string m_strRemarqueLoc;
        [DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private Livraison m_Livraison;
        /// <summary>
        /// Feeds the second block of strTarificationLocLivr and has the same non-null requirement
        /// as m_strTarificationLoc.
        /// </summary>
        [DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_strTarificationLivr;
        /// <summary>
        /// The only field given an explicit initial value. No computed property here consults it,
        /// so strInfosLivraison builds its text whether it is true or false.
        /// </summary>
        [DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private bool m_LivraisonAEffectuer = false;
        [DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_strListeItemAccessoiresALivrer;
        /// <summary>
        /// Contact, address, vehicle and remark feed strInfosLivraison, which trims each one. A
        /// whitespace-only value is treated like an empty one and its block is skipped.
        /// </summary>
        [DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_strContactLivraison;
        [DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_strAdresseLivraison;
        [DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_strVehiculeLivraison;
        [DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_strDateLivraison;
        private string m_strRemarqueLivr;
        [DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_strLivraison;
        [DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private Alarme m_Alarme;
        private string m_strAlarme;

        #endregion

        #region proprietes

        public Client Client {
            get { return m_Client; }
            set { m_Client = value; }
        }

        public string strTypeAndDateEvent {
            get { return m_TypeAndDateEvent; }
            set { m_TypeAndDateEvent = value; }
        }

        public Location Location {
            get { return m_Location; }
            set { m_Location = value; }
        }

        public string strTarificationLoc {
            get { return m_strTarificationLoc; }
            set { m_strTarificationLoc = value; }
        }

        public string strListeItemAccessoiresLoues {
            get { return m_strListeItemAccessoiresLoues; }
            set { m_strListeItemAccessoiresLoues = value; }
        }

        public string strDateLocation {
            get { return m_strDateLocation; }
            set { m_strDateLocation = value; }
        }

        public string strClient {
            get { return m_strClient; }
            set { m_strClient = value; }
        }

        public string strCaution {
            get { return m_strCaution; }
            set { m_strCaution = value; }
        }

        public string strRemarqueLoc {
            get { return m_strRemarqueLoc; }
            set { m_strRemarqueLoc = value; }
        }

        public Livraison Livraison {
            get { return m_Livraison; }
            set { m_Livraison = value; }
        }

        public string strTarificationLivr {
            get { return m_strTarificationLivr; }
            set { m_strTarificationLivr = value; }
        }

        public bool LivraisonAEffectuer {
            get { return m_LivraisonAEffectuer; }
            set { m_LivraisonAEffectuer = value; }
        }

        public string strListeItemAccessoiresALivrer {
            get { return m_strListeItemAccessoiresALivrer; }
            set { m_strListeItemAccessoiresALivrer = value; }
        }

        public string strContactLivraison {
            get { return m_strContactLivraison; }
            set { m_strContactLivraison = value; }
        }

        public string strAdresseLivraison {
            get { return m_strAdresseLivraison; }
            set { m_strAdresseLivraison = value; }
        }

        public string strVehiculeLivraison {
            get { return m_strVehiculeLivraison; }
            set { m_strVehiculeLivraison = value; }
        }

        public string strDateLivraison {
            get { return m_strDateLivraison; }
            set { m_strDateLivraison = value; }
        }

        public string strRemarqueLivr {
            get { return m_strRemarqueLivr; }
            set { m_strRemarqueLivr = value; }
        }

        public string strLivraison {
            get { return m_strLivraison; }
            set { m_strLivraison = value; }
        }

        /// <summary>
        /// Builds the delivery summary in a fixed order: address, vehicle, contact, then remark.
        /// Each block is a label line, the value, and a blank line. For example, with only the
        /// vehicle set to V1, the result is the vehicle label, a line break, V1 and two line
        /// breaks. A value containing its own line breaks is copied as is.
        /// </summary>
        public string strInfosLivraison {
            get {
                StringBuilder sb = new StringBuilder();
                // Trim throws when the field is null, so all four delivery fields must be assigned
                // before this property is read.
                if (m_strAdresseLivraison.Trim() != "") {
                    sb.Append("Adresse livraison:");
                    sb.AppendLine();
                    sb.Append(m_strAdresseLivraison);
                    // The first AppendLine ends the value line and the second leaves a blank line.
                    // As a result, blocks are separated and a non-empty result always ends with a
                    // blank line.
                    sb.AppendLine();
                    sb.AppendLine();
                }
                if (m_strVehiculeLivraison.Trim() != "") {
                    sb.Append("Véhicule livraison:");
                    sb.AppendLine();
                    sb.Append(m_strVehiculeLivraison);
                    sb.AppendLine();
                    sb.AppendLine();
                }
                if (m_strContactLivraison.Trim() != "") {
                    sb.Append("Contact livraison:");
                    sb.AppendLine();
                    sb.Append(m_strContactLivraison);
                    sb.AppendLine();
                    sb.AppendLine();
                }
                if (m_strRemarqueLivr.Trim() != "") {
                    sb.Append("Remarque livraison:");
                    sb.AppendLine();
                    sb.Append(m_strRemarqueLivr);
                    sb.AppendLine();
                    sb.AppendLine();
                }

                // The non-short-circuit & makes all four Trim calls run. When every field is empty
                // or whitespace, a single dash is returned instead of an empty string, so the
                // result is never empty.
                if (m_strRemarqueLivr.Trim() == "" & m_strContactLivraison.Trim() == "" & m_strVehiculeLivraison.Trim() == "" & m_strAdresseLivraison.Trim() == "") {
                    sb.Append("-");
                }


                return sb.ToString();
            }
        }

        /// <summary>
        /// Uses the same label, value and blank-line layout as strInfosLivraison for the rental and
        /// delivery pricing texts, rental first. Unlike that property, it has no dash fallback:
        /// when both fields are empty or whitespace it returns an empty string.
        /// </summary>
        public string strTarificationLocLivr {
            get {
                StringBuilder sb = new StringBuilder();
                // Both pricing fields must be non-null, since Trim is called on each. A
                // whitespace-only value omits its block.
                if (m_strTarificationLoc.Trim() != "") {
                    sb.Append("Location:");
                    sb.AppendLine();
                    sb.Append(m_strTarificationLoc);
                    sb.AppendLine();
                    sb.AppendLine();
                }
                if (m_strTarificationLivr.Trim() != "") {
                    sb.Append("Livraison:");
                    sb.AppendLine();
                    sb.Append(m_strTarificationLivr);
                    sb.AppendLine();
                    sb.AppendLine();
                }
                
                return sb.ToString();
            }
        }

        public Alarme Alarme {
            get { return m_Alarme; }
            set { m_Alarme = value; }
        }

        public string strAlarme {
            get { return m_strAlarme; }
            set { m_strAlarme = value; }
        }

        #endregion
    }
    #endregion
}
