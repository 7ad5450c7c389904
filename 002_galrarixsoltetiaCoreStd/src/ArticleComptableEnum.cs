namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Stored numeric codes for accounting articles; existing values must keep their numbers.
    /// </summary>
    public enum ArticleComptableEnum : short
    {
        FacturationDiversLoc = 1,
        FacturationDiversVente = 2,
        FacturationDiversReparation = 3,
        AcompteFacture = 4 //cette article est cree pour un usage tres specifique: on le remet pas en production sur un nouveau bdd, il est ajoute au cas par cas si besoin
    }
}
