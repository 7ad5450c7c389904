namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Event kinds stored as numbers; there is no zero member.
    /// </summary>
    public enum EvenementTypeEnum : short
    {
        Location = 1,
        Livraison = 2,
        Alarme =3
    }
}
