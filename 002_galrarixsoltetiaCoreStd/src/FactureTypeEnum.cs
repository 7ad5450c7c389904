namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Document kinds; Devis and ContratLocation share this enum with real invoices.
    /// </summary>
    public enum FactureTypeEnum : short
    {
        Facture = 1,    //facture client
        Avoir = 2,      //avoir client
        Devis = 3,      //devis client
        FactureAcompte = 4,      //facture acompte client
        ContratLocation = 5,     //contrat de location client
        Tous = 999      //entrée "Tous..." des listes de types (008 CboFactureType), aucun document
    }
}
