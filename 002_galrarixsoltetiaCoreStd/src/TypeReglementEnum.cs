/*
 * Payment kinds: ordinary settlement 1 or deposit 2.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum TypeReglementEnum:short
    {
        Classique = 1,
        Acompte = 2
    }
}
