namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Follow-up categories stored as numbers; the spelling of Annomalie is part of the member
    /// name.
    /// </summary>
    public enum CategorieSuiviEnum : short
    {
        // no category chosen yet (the support form starts on it)
        AucunCategorie = 0,
        Amelioration=1,
        Annomalie =2,
        Information=3,
        Hotline=4,
        DemandeLicencePro = 5,
        EnvoiIdentifiantVPS = 6,
        EnvoiDemandeConfirmationEmail = 7
    }
}
