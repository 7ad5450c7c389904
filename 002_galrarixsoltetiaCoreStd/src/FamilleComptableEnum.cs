/*
 * Accounting families as short codes 1 to 7, covering rental, sale, asset resale and repair.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum FamilleComptableEnum : short
    {
        location_materiel_et_vehicule = 1,
        location_bien_immo = 2,
        location_tva_reduite = 3,
        vente_marchandise = 4,
        vente_produit_fini = 5,
        revente_immobilisation = 6,
        reparation_entretien = 7
    }
}
