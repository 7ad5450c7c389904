/*
 * Builds a PetiteAnnonce rental listing from an Item2018 and the application context, after
 * checking the user's profile. It relies on the Windows Forms PetiteAnnonceHelper for that check,
 * shows a WPF MessageBox listing the problems, and returns null. Otherwise it copies the title,
 * text, category, location and the grid of seasonal prices from the item's own PetiteAnnonce.
 * Contact details and currency come from the current user and client context.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.UiLibForm;
using System;
using System.Text;
using System.Windows;

namespace galrarix.soltetia.UiLib
{
    public class PetiteAnnonceHelperWpf
    {
        /// <summary>
        /// The helper is created once per instance and reused for every validation call.
        /// </summary>
        private PetiteAnnonceHelper m_winFormPaHelper = new PetiteAnnonceHelper();
        public PetiteAnnonceHelperWpf()
        {}

        /// <summary>
        /// Returns null in two cases: the profile check fails, or the item has no PetiteAnnonce.
        /// Only the first case shows a message, so callers must check for null.
        /// </summary>
        public PetiteAnnonce CreateAnnonceItem2018(CtrlItem2018 ctrl, Item2018 tmpItem2018, ParametrageGeneral _AppContext)
        {
            StringBuilder sb = new StringBuilder();

            // The helper returns true when something is missing and appends the details to sb.
            // That text is then shown in the message below.
            bool errorDetected = m_winFormPaHelper.VerifieUserOkPourPublierAnnonce(sb, _AppContext);
            if (errorDetected)
            {
                string strMessage = "Des informations sont manquantes dans votre profil pour pouvoir publier une petite annonce sur le site internet LocaPlanning";
                strMessage += Environment.NewLine + Environment.NewLine + "Erreurs détectées : " + Environment.NewLine + Environment.NewLine + sb.ToString();                   
                MessageBox.Show(strMessage);
                return null;
            }

            // This check comes after the profile check, so a user with an incomplete profile sees
            // the message even when the item has nothing to publish.
            if (tmpItem2018.PetiteAnnonce == null)
            {
                return null;
            }

            PetiteAnnonce annonce = new PetiteAnnonce();

            // An id of 0 and an empty URL mark a listing that has not yet been stored.
            annonce.IdAnnonce = 0;
            annonce.UrlAnnonce = "";
            annonce.TypeAnnonce = (short)PetiteAnnonceTypeEnum.Location;
            annonce.IdItemLoca = tmpItem2018.IdItem;

            annonce.Titre = tmpItem2018.PetiteAnnonce.Titre;

            // Texts shorter than 80 characters are used unchanged. Otherwise the first 80 are kept
            // and "..." is appended. For example, a 100-character description becomes 83
            // characters. A text of exactly 80 also takes that branch and gains "..." with nothing
            // removed.
            if (tmpItem2018.DescriptifEnTextBrut != "")
            {
                if (tmpItem2018.DescriptifEnTextBrut.Length < 80)
                {
                    annonce.TexteCourt = tmpItem2018.DescriptifEnTextBrut;
                }
                else
                {
                    annonce.TexteCourt = tmpItem2018.DescriptifEnTextBrut.Substring(0, 80) + "...";
                }                
                annonce.TexteLong = tmpItem2018.DescriptifEnTextBrut;
            }
            else
            {
                // If there is no plain-text description, the item's Libelle fills both the short
                // and long text.
                annonce.TexteCourt = tmpItem2018.Libelle;
                annonce.TexteLong = tmpItem2018.Libelle;
            }

            annonce.DateCreation = DateTime.Now;
            annonce.DateModif = DateTime.Now;
            annonce.Publier = true;
            annonce.IdAnnonceur = 0;

            // These values come from the logged-in user and the client context, not from the item,
            // so the context must have CurrentUserRegister and ClientUserLogiciel.Adresse set.
            // Otherwise these lines throw.
            annonce.IdUserRegisterLoca = _AppContext.CurrentUserRegister.IdUserRegister;
            annonce.IdItemLoca = tmpItem2018.IdItem;
            annonce.EstProfessionnel = Convert.ToBoolean(_AppContext.ClientUserLogiciel.TypeClient);
            annonce.Email = _AppContext.ClientUserLogiciel.Adresse.Email1;
            annonce.Tel = _AppContext.ClientUserLogiciel.Adresse.Tel1;
            annonce.Pseudo = tmpItem2018.PetiteAnnonce.Pseudo;

            annonce.IdCategorie = tmpItem2018.PetiteAnnonce.IdCategorie;
            annonce.IdSousCategorie = tmpItem2018.PetiteAnnonce.IdSousCategorie;

            annonce.PrixPrincipal = tmpItem2018.PetiteAnnonce.PrixPrincipal;
            // The currency is stored as the short symbol of the application's Devise, not as the
            // enum value.
            annonce.DevisePrix = galrarix.soltetia.CoreStd.DeviseEnumTools.GetLibelleCourtSymbole(_AppContext.Devise);
            annonce.EntetePrix = "";
            annonce.Password = "XXXXZZZXXXX";

            annonce.IdPays = tmpItem2018.PetiteAnnonce.IdPays;
            annonce.IdDepartement = tmpItem2018.PetiteAnnonce.IdDepartement;
            annonce.NomDepartement = tmpItem2018.PetiteAnnonce.NomDepartement;
            annonce.CodePostal = tmpItem2018.PetiteAnnonce.CodePostal;
            annonce.IdVille = tmpItem2018.PetiteAnnonce.IdVille;
            annonce.NomVille = tmpItem2018.PetiteAnnonce.NomVille;

            // Fifteen prices are copied as they are, covering five periods (hour, day, weekend,
            // week, month) each in low, mid and high season. No check or conversion is applied.
            annonce.Prix_Heure_BasseSaison = tmpItem2018.PetiteAnnonce.Prix_Heure_BasseSaison;
            annonce.Prix_Heure_MoyenneSaison = tmpItem2018.PetiteAnnonce.Prix_Heure_MoyenneSaison;
            annonce.Prix_Heure_HauteSaison = tmpItem2018.PetiteAnnonce.Prix_Heure_HauteSaison;
            annonce.Prix_Jour_BasseSaison = tmpItem2018.PetiteAnnonce.Prix_Jour_BasseSaison;
            annonce.Prix_Jour_MoyenneSaison = tmpItem2018.PetiteAnnonce.Prix_Jour_MoyenneSaison;
            annonce.Prix_Jour_HauteSaison = tmpItem2018.PetiteAnnonce.Prix_Jour_HauteSaison;
            annonce.Prix_Weekend_BasseSaison = tmpItem2018.PetiteAnnonce.Prix_Weekend_BasseSaison;
            annonce.Prix_Weekend_MoyenneSaison = tmpItem2018.PetiteAnnonce.Prix_Weekend_MoyenneSaison;
            annonce.Prix_Weekend_HauteSaison = tmpItem2018.PetiteAnnonce.Prix_Weekend_HauteSaison;
            annonce.Prix_Semaine_BasseSaison = tmpItem2018.PetiteAnnonce.Prix_Semaine_BasseSaison;
            annonce.Prix_Semaine_MoyenneSaison = tmpItem2018.PetiteAnnonce.Prix_Semaine_MoyenneSaison;
            annonce.Prix_Semaine_HauteSaison = tmpItem2018.PetiteAnnonce.Prix_Semaine_HauteSaison;
            annonce.Prix_Mois_BasseSaison = tmpItem2018.PetiteAnnonce.Prix_Mois_BasseSaison;
            annonce.Prix_Mois_MoyenneSaison = tmpItem2018.PetiteAnnonce.Prix_Mois_MoyenneSaison;
            annonce.Prix_Mois_HauteSaison = tmpItem2018.PetiteAnnonce.Prix_Mois_HauteSaison;
            // The visit counter starts at 1 rather than 0.
            annonce.CompteurVisite = 1;
            return annonce;
        }
    }
}
