/*
 * User rights as short codes. IsAdmin is 1, since the literal 01 has the same value, and
 * IsUserRegister stands apart at 999. Codes 2 to 32 cover general, event, item, client, job-site,
 * print and billing permissions.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum UtilisateurDroitEnum : short
    {
        IsUserRegister = 999,
        IsAdmin = 01,
        CanShow = 2,
        CanCreate = 3,
        CanUpdate = 4,
        CanDelete = 5,
        CanPrint = 6,
        CanParam = 7,
        CanFact = 8,
        CanShowEvt = 9,
        CanCreateEvt = 10,
        CanUpdateEvt = 11,
        CanDeleteEvt = 12,
        CanShowItem = 13,
        CanCreateItem = 14,
        CanUpdateItem = 15,
        CanDeleteItem = 16,
        CanShowClient = 17,
        CanCreateClient =18,
        CanUpdateClient =19,
        CanDeleteClient =20,
        CanShowChantier =21,
        CanCreateChantier=22,
        CanUpdateChantier=23,
        CanDeleteChantier=24,
        CanPrintContrat = 25,
        CanPrintRapport = 26,
        CanPrintPlanning=27,
        CanFactTarifItem = 28,
        CanFactTarifEvt=29,
        CanFactLigneFactureManuelle = 30,
        CanFactPeriodeNonFacturee = 31,
        CanFactCaution = 32
    }
}
