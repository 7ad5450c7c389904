/*
 * Reasons for sending a mail, coded 1 to 19 as short; codes 10 to 13 pair the subscription and
 * renewal outcomes as OK then NoK.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum motifEnvoiMailEnum : short
    {
        ConnexionOkCauseAllMasterHostNonAccessible=1,
        InscriptionNouveauUtilisateur=2,
        ConnexionAuServeurTest=3,
        VientDeFaireDecompteTrial = 4,
        ConnexionOkWithSuccessAuthentifiationMaster = 5,
        LogicielBloquerCauseProblemeToken0rLicence = 6,
        SelectionBddLocal=7,
        SelectionBddVpsCloud=8,
        SelectionBddServeurTest=9,
        SouscriptionHebergementCloud_OK=10,
        SouscriptionHebergementCloud_NoK=11,
        RenouvellementHebergementCloud_OK=12,
        RenouvellementHebergementCloud_NoK=13,
        // start-up steps reported by the UI (MDIPrincipal.CompleteShadowRapport)
        ChoixModeConnexionBddPendantInstallation = 14,
        /// <summary>
        /// Codes 15 to 17 are the three licence-test outcomes: invalid or expired, connected, and
        /// master server unreachable.
        /// </summary>
        TestInfosLicence_MsgInfo_LicenceInvalideOuExpiree = 15,
        TestInfosLicence_MsgInfo_ConnexionReussie = 16,
        TestInfosLicence_MsgInfo_ImpossibleConnexionMasterServeur = 17,
        InscriptionBlocLogiciel_Valide = 18,
        ConnexionOffline_UtilisationReussie = 19
    }
}
