/*
 * Decides whether the current user may perform an action. IsAutoriser first checks the application
 * context passed in. A null context denies, and a context with user management turned off allows
 * everything. Otherwise IsUserAutoriser consults the current user's stored flags, mapping each
 * requested right to one boolean on the user's Autorisation. Any exception raised during the check
 * becomes a denial.
 */
using System;
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public class UtilisateurDroitHelper
    {
        public ParametrageGeneral AppContext { get; set; }

        public UtilisateurDroitHelper()
        {
        }

        /// <summary>
        /// For example, with GererUtilisateur false the answer is true for any right, even IsAdmin.
        /// With GererUtilisateur true and CurrentUtilisateur null, the answer is false for every
        /// right.
        /// </summary>
        public bool IsAutoriser(UtilisateurDroitEnum _droitMinimumNecessaire, ParametrageGeneral _AppContext)
        {
            try
            {

                if (_AppContext != null)
                {
                    if (_AppContext.GererUtilisateur)
                    {
                        // Reached only when users are managed. A missing current user is denied
                        // rather than given any default rights.
                        if(_AppContext.CurrentUtilisateur != null)
                            return IsUserAutoriser(_AppContext.CurrentUtilisateur , _droitMinimumNecessaire);
                        else
                            return false;
                    }
                    else
                        return true;
                   
                }
                else
                    return false;

            }
            catch (Exception )
            {
                // Catches errors thrown while the flags are read. For example, a user whose
                // Autorisation is null makes IsUserAutoriser throw a NullReferenceException, and
                // the caller gets false instead.
                return false;
            }
        }

        #region Methodes Privees

        /// <summary>
        /// Takes no context and dereferences the user directly, so it needs a non-null user;
        /// IsAutoriser checks this before calling it.
        /// </summary>
        private bool IsUserAutoriser(Utilisateur _u , UtilisateurDroitEnum _droitMinimumNecessaire)
        {
            // Each case reads exactly one flag and combines none, so holding IsAdmin does not by
            // itself grant CanShow or any other right.
            switch (_droitMinimumNecessaire)
            {
                case UtilisateurDroitEnum.IsAdmin:
                    return _u.Autorisation.IsAdmin;

                case UtilisateurDroitEnum.CanShow:
                    return _u.Autorisation.CanShow;
                case UtilisateurDroitEnum.CanCreate:
                    return _u.Autorisation.CanCreate;
                case UtilisateurDroitEnum.CanUpdate:
                    return _u.Autorisation.CanUpdate;
                case UtilisateurDroitEnum.CanDelete:
                    return _u.Autorisation.CanDelete;
                case UtilisateurDroitEnum.CanPrint:
                    return _u.Autorisation.CanPrint;
                case UtilisateurDroitEnum.CanParam:
                    return _u.Autorisation.CanParam;
                case UtilisateurDroitEnum.CanFact:
                    return _u.Autorisation.CanFact;

                case UtilisateurDroitEnum.CanShowEvt:
                    return _u.Autorisation.CanShowEvt;
                case UtilisateurDroitEnum.CanCreateEvt:
                    return _u.Autorisation.CanCreateEvt;
                case UtilisateurDroitEnum.CanUpdateEvt:
                    return _u.Autorisation.CanUpdateEvt;
                case UtilisateurDroitEnum.CanDeleteEvt:
                    return _u.Autorisation.CanDeleteEvt;

                case UtilisateurDroitEnum.CanShowItem:
                    return _u.Autorisation.CanShowItem;
                case UtilisateurDroitEnum.CanCreateItem:
                    return _u.Autorisation.CanCreateItem;
                case UtilisateurDroitEnum.CanUpdateItem:
                    return _u.Autorisation.CanUpdateItem;
                case UtilisateurDroitEnum.CanDeleteItem:
                    return _u.Autorisation.CanDeleteItem;

                case UtilisateurDroitEnum.CanShowClient:
                    return _u.Autorisation.CanShowClient;
                case UtilisateurDroitEnum.CanCreateClient:
                    return _u.Autorisation.CanCreateClient;
                case UtilisateurDroitEnum.CanUpdateClient:
                    return _u.Autorisation.CanUpdateClient;
                case UtilisateurDroitEnum.CanDeleteClient:
                    return _u.Autorisation.CanDeleteClient;


                // Some enum names differ from the flag they read: CanPrintContrat reads
                // CanPrintContratLoc, and further down CanFactLigneFactureManuelle reads
                // CanFactLigneManuelle.
                case UtilisateurDroitEnum.CanPrintContrat:
                    return _u.Autorisation.CanPrintContratLoc;
                case UtilisateurDroitEnum.CanPrintPlanning:
                    return _u.Autorisation.CanPrintPlanning;
                case UtilisateurDroitEnum.CanPrintRapport:
                    return _u.Autorisation.CanPrintRapport;

                case UtilisateurDroitEnum.CanFactTarifItem:
                    return _u.Autorisation.CanFactTarifItem;
                case UtilisateurDroitEnum.CanFactTarifEvt:
                    return _u.Autorisation.CanFactTarifEvt;
                case UtilisateurDroitEnum.CanFactLigneFactureManuelle:
                    return _u.Autorisation.CanFactLigneManuelle;
                case UtilisateurDroitEnum.CanFactPeriodeNonFacturee:
                    return _u.Autorisation.CanFactPeriodeNonFacturee;
                case UtilisateurDroitEnum.CanFactCaution:
                    return _u.Autorisation.CanFactCaution;
                // Any enum value without a case above is denied.
                default:
                    return false;
            }
        }


        #endregion



    }
}
