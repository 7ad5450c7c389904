namespace galrarix.soltetia.ServiceStd
{
    /// <summary>
    /// Amount constants of the contract helpers.
    /// </summary>
    public static class Const
    {
        public const decimal MONTANT_ZERO = 0m;
    }
}
