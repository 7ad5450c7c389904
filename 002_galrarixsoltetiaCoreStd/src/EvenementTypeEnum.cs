namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Event kinds stored as numbers; there is no zero member.
    /// </summary>
    public enum EvenementTypeEnum : short
    {
        Location = 1,
        Livraison = 2,
        Alarme =3,
        // Kinds the planning's quick-info panel (008 CtrlInfosRapideLocation) tells apart; no
        // screen creates them yet.
        VenteMarchandise = 4,
        Intervention = 5,
        // job site shown in the planning (001 CtrlImgPlanningAbstract); no stored event carries it
        Chantier = 6
    }
}
