using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    /// <summary>
    /// Kinds of stored contract line (LigneContrat.TypeLigne). A contract line takes the type of
    /// its grid line, so the kinds are grid line types; free-priced lines carry their own
    /// accounting article. No grid line of this version is a cash-register line.
    /// </summary>
    public enum LigneContratTypeEnum : short
    {
        Location = (short)LigneGrilleTypeEnum.GrilleLoc_ElementLouer,
        Livraison = (short)LigneGrilleTypeEnum.GrilleLivr_ElementLivrer,
        AssurranceEvenementiel = (short)LigneGrilleTypeEnum.GrilleComplement_Assurance,
        CaisseEnregistreuse = 200,
        Majoration = (short)LigneGrilleTypeEnum.Tarification_Libre2018
    }
}
