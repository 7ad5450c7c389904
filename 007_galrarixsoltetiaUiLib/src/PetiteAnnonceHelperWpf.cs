using galrarix.soltetia.CoreStd;
using galrarix.soltetia.UiLibForm;
using System;
using System.Text;
using System.Windows;

namespace galrarix.soltetia.UiLib
{
    public class PetiteAnnonceHelperWpf
    {
        private PetiteAnnonceHelper m_winFormPaHelper = new PetiteAnnonceHelper();
        public PetiteAnnonceHelperWpf()
        {}

        /// <summary>
        /// Builds an ad from the item, or returns null. It returns null when the profile check
        /// reports errors, after showing them to the user, and when the item has no PetiteAnnonce.
        /// The profile check runs first, so a user with an incomplete profile sees the message even
        /// for an item without an ad.
        /// </summary>
        public PetiteAnnonce CreateAnnonceItem2018(CtrlItem2018 ctrl, Item2018 tmpItem2018, ParametrageGeneral _AppContext)
        {
            StringBuilder sb = new StringBuilder();

            // A true result means errors were found, and sb holds the error list shown in the
            // message.
            bool errorDetected = m_winFormPaHelper.VerifieUserOkPourPublierAnnonce(sb, _AppContext);
            if (errorDetected)
            {
                string strMessage = "Des informations sont manquantes dans votre profil pour pouvoir publier une petite annonce sur le site internet LocaPlanning";
                strMessage += Environment.NewLine + Environment.NewLine + "Erreurs détectées : " + Environment.NewLine + Environment.NewLine + sb.ToString();                   
                MessageBox.Show(strMessage);
                return null;
            }

            // Nothing is built without the item's ad data, because title, category, location and
            // prices all come from it.
            if (tmpItem2018.PetiteAnnonce == null)
            {
                return null;
            }

            PetiteAnnonce paPa = new PetiteAnnonce();

            // Zero ids, an empty URL and type 0 mark a new ad that has not been published yet.
            paPa.IdAnnonce = 0;
            paPa.UrlAnnonce = "";
            paPa.TypeAnnonce = 0;
            paPa.IdItemLoca = tmpItem2018.IdItem;

            paPa.Titre = tmpItem2018.PetiteAnnonce.Titre;

            // The short text keeps at most the first 80 characters of the plain description. For
            // example, a 100-character description becomes its first 80 characters plus "...", 83
            // characters in all. A description of 79 characters or fewer is used as it stands. An
            // empty description falls back to the item's label for both the short and long text.
            if (tmpItem2018.DescriptifEnTextBrut != "")
            {
                if (tmpItem2018.DescriptifEnTextBrut.Length < 80)
                {
                    paPa.TexteCourt = tmpItem2018.DescriptifEnTextBrut;
                }
                else
                {
                    paPa.TexteCourt = tmpItem2018.DescriptifEnTextBrut.Substring(0, 80) + "...";
                }                
                paPa.TexteLong = tmpItem2018.DescriptifEnTextBrut;
            }
            else
            {
                paPa.TexteCourt = tmpItem2018.Libelle;
                paPa.TexteLong = tmpItem2018.Libelle;
            }

            paPa.DateCreation = DateTime.Now;
            paPa.DateModif = DateTime.Now;
            paPa.Publier = true;
            paPa.IdAnnonceur = 0;

            paPa.IdUserRegisterLoca = _AppContext.CurrentUserRegister.IdUserRegister;
            paPa.IdItemLoca = tmpItem2018.IdItem;
            // TypeClient is converted to bool, so any nonzero value marks the advertiser as
            // professional.
            paPa.EstProfessionnel = Convert.ToBoolean(_AppContext.ClientUserLogiciel.TypeClient);
            paPa.Email = _AppContext.ClientUserLogiciel.Adresse.Email1;
            paPa.Tel = _AppContext.ClientUserLogiciel.Adresse.Tel1;
            paPa.Pseudo = tmpItem2018.PetiteAnnonce.Pseudo;

            paPa.IdCategorie = tmpItem2018.PetiteAnnonce.IdCategorie;
            paPa.IdSousCategorie = tmpItem2018.PetiteAnnonce.IdSousCategorie;

            paPa.PrixPrincipal = tmpItem2018.PetiteAnnonce.PrixPrincipal;
            // The price currency is the application currency's short symbol, not a value taken
            // from the ad.
            paPa.DevisePrix = galrarix.soltetia.CoreStd.DeviseEnumTools.GetLibelleCourtSymbole(_AppContext.Devise);
            paPa.EntetePrix = "";
            paPa.Password = "XXXXZZZXXXX";

            paPa.IdPays = tmpItem2018.PetiteAnnonce.IdPays;
            paPa.IdDepartement = tmpItem2018.PetiteAnnonce.IdDepartement;
            paPa.NomDepartement = tmpItem2018.PetiteAnnonce.NomDepartement;
            paPa.CodePostal = tmpItem2018.PetiteAnnonce.CodePostal;
            paPa.IdVille = tmpItem2018.PetiteAnnonce.IdVille;
            paPa.NomVille = tmpItem2018.PetiteAnnonce.NomVille;

            paPa.Prix_Heure_BasseSaison = tmpItem2018.PetiteAnnonce.Prix_Heure_BasseSaison;
            paPa.Prix_Heure_MoyenneSaison = tmpItem2018.PetiteAnnonce.Prix_Heure_MoyenneSaison;
            paPa.Prix_Heure_HauteSaison = tmpItem2018.PetiteAnnonce.Prix_Heure_HauteSaison;
            paPa.Prix_Jour_BasseSaison = tmpItem2018.PetiteAnnonce.Prix_Jour_BasseSaison;
            paPa.Prix_Jour_MoyenneSaison = tmpItem2018.PetiteAnnonce.Prix_Jour_MoyenneSaison;
            paPa.Prix_Jour_HauteSaison = tmpItem2018.PetiteAnnonce.Prix_Jour_HauteSaison;
            paPa.Prix_Weekend_BasseSaison = tmpItem2018.PetiteAnnonce.Prix_Weekend_BasseSaison;
            paPa.Prix_Weekend_MoyenneSaison = tmpItem2018.PetiteAnnonce.Prix_Weekend_MoyenneSaison;
            paPa.Prix_Weekend_HauteSaison = tmpItem2018.PetiteAnnonce.Prix_Weekend_HauteSaison;
            paPa.Prix_Semaine_BasseSaison = tmpItem2018.PetiteAnnonce.Prix_Semaine_BasseSaison;
            paPa.Prix_Semaine_MoyenneSaison = tmpItem2018.PetiteAnnonce.Prix_Semaine_MoyenneSaison;
            paPa.Prix_Semaine_HauteSaison = tmpItem2018.PetiteAnnonce.Prix_Semaine_HauteSaison;
            paPa.Prix_Mois_BasseSaison = tmpItem2018.PetiteAnnonce.Prix_Mois_BasseSaison;
            paPa.Prix_Mois_MoyenneSaison = tmpItem2018.PetiteAnnonce.Prix_Mois_MoyenneSaison;
            paPa.Prix_Mois_HauteSaison = tmpItem2018.PetiteAnnonce.Prix_Mois_HauteSaison;
            paPa.CompteurVisite = 1;
            return paPa;
        }
    }
}
