/*
 * Colour scheme choices; jeuCouleurNumero1, valued 1, is the only member.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum JeuCouleurEnum : short
    {
        jeuCouleurNumero1 = 1
    }
}
