namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Codes are not ordered by state: manual-number drafts use 30 to 33, and 16 and 17 were added
    /// late.
    /// </summary>
    public enum StatutFactureEnum : short
    {
        FactureBrouillon = 1,
        FactureEditee = 2,
        FactureIntegrerEnCompta = 3,
        FactureDesactivee = 4,
        FactureBrouillonAvecNumeroManuel=30, 
        FactureAcompteIntegree = 5,
        FactureAcompteIntegreeAvantCbo = 17,
        FactureAcompteIntegreeEtDeduite = 6,
        /// <summary>
        /// Not a real transition for deducted deposit invoices; the value only widens the
        /// getByStatut mask.
        /// </summary>
        FactureAcompteDesactivee = 9,              //bien qu'une facture acompte deduit n'est pas desactivable car deduite (dans la facture qui la deduit), l'etat de ce statut sert à donner une masque plus large à getByStatut()
        FactureAcompteBrouillon = 7,
        FactureAcompteEditee = 8,
        FactureAcompteBrouillonAvecNumeroManuel = 31,
        FactureAcompteEditeeEtUtilisee=16,               //utiliser dans le cas ou l'on edit la facture apres compta (il faut alors empecher la suppression des acompte a la suppression de l'edition)
        FactureAutoForDesactiveAvoir = 10,
        AvoirBrouillon = 11,
        AvoirEditer = 12,
        AvoirIntegrerEnCompta = 13,
        Avoir_desactiver = 14,
        AvoirAutoForDesactiveFacture = 15,
        AvoirBrouillonAvecNumeroManuel = 32,
        Devis = 20,
        DevisAvecNumeroManuel=33
    }
}
