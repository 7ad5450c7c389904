/*
 * Turns an item record into an ObjetAttributList, with one ObjetAttribut for each field the method
 * reports, for three kinds of item: generic items, MaterielTP items and BienImmobilier items. Each
 * public method first checks that the item is non-null, has a positive IdItem and has an
 * IdItemGroup equal to its own ItemGroupTypeEnum value; if any check fails it returns an empty
 * list. Every attribute it builds goes into the Standard group and carries the item's IdItem, a
 * fixed label in Libelle, a text in Valeur and two flags, ShowInAnnonceInternet and
 * ShowInDescriptionRapide. The class has no fields, so calls share no state and can be made in any
 * order. Each call allocates a new list and new attribute objects.
 */
using System;

using galrarix.soltetia.CoreStd;
namespace galrarix.soltetia.ServiceStd {
    /// <summary>
    /// Declares no fields, so calls on one instance cannot affect each other and the instance can
    /// be shared freely. Every method builds its result from its argument and enum constants alone.
    /// </summary>
    public class ObjetAttributHelper {
        /// <summary>
        /// Builds attributes from the eight free-form label/value slots of a generic item. A slot
        /// becomes an entry when its label is neither null nor empty. Its value is copied without
        /// any test, so an entry can carry a null or empty Valeur. Slots are read from 1 to 8, so
        /// entries keep slot order and an empty slot leaves no gap. Example: Champ1Libelle
        /// "Couleur" with Champ1Value "rouge", Champ3Libelle "Poids" with Champ3Value null, and
        /// every other label empty gives two entries: Couleur/rouge, then Poids/null.
        /// </summary>
        public ObjetAttributList CreateListObjetAttributForGenericItem(GenericItem _it) {
            // The list is created before the guard, so a failed guard still returns an empty list
            // object instead of null.
            ObjetAttributList retour = new ObjetAttributList();
            // The && chain short-circuits, so a null _it stops at the first test and none of its
            // members is read. An IdItem of 0 or below, or an IdItemGroup other than the Generic
            // value, skips every block and returns the empty list. For example, IdItem 0 with the
            // right group still yields zero entries.
            if (_it != null && _it.IdItem > 0 && _it.IdItemGroup == (int)ItemGroupTypeEnum.Generic) {
                // champs generic 1
                ObjetAttribut attrTrouve = null;
                // Only the label decides whether the slot is included. The test looks for null and
                // for the exact empty string, so a label made only of spaces, such as " ", counts
                // as present and produces an entry with that label.
                if (_it.Champ1Libelle != null && _it.Champ1Libelle != "") {
                    // Each entry needs its own object because the list keeps references. Setting
                    // properties on the previously added object would rewrite the entry already in
                    // the list instead of adding a new one.
                    attrTrouve = new ObjetAttribut();
                    // Every entry built here goes into the Standard attribute group and carries
                    // the item's own IdItem, which ties the attribute back to the item it came
                    // from.
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = _it.Champ1Libelle;
                    // Unlike the label, Valeur is not tested, so a slot labelled "Couleur" with a
                    // null value still adds an entry whose Valeur is null.
                    attrTrouve.Valeur = _it.Champ1Value;
                    // Both visibility flags are set to true for every slot entry, so generic
                    // attributes appear in the internet listing and in the short description
                    // alike.
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    // The entry is added before any other slot is read, so slot 1 always comes
                    // first when it is present.
                    retour.Add(attrTrouve);
                }
                // champs generic 2
                if (_it.Champ2Libelle != null && _it.Champ2Libelle != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = _it.Champ2Libelle;
                    attrTrouve.Valeur = _it.Champ2Value;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }
                // champs generic 3
                if (_it.Champ3Libelle != null && _it.Champ3Libelle != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = _it.Champ3Libelle;
                    attrTrouve.Valeur = _it.Champ3Value;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }
                // champs generic 4
                if (_it.Champ4Libelle != null && _it.Champ4Libelle != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = _it.Champ4Libelle;
                    attrTrouve.Valeur = _it.Champ4Value;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }
                // champs generic 5
                if (_it.Champ5Libelle != null && _it.Champ5Libelle != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = _it.Champ5Libelle;
                    attrTrouve.Valeur = _it.Champ5Value;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }
                // champs generic 6
                if (_it.Champ6Libelle != null && _it.Champ6Libelle != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = _it.Champ6Libelle;
                    attrTrouve.Valeur = _it.Champ6Value;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }
                // champs generic 7
                if (_it.Champ7Libelle != null && _it.Champ7Libelle != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = _it.Champ7Libelle;
                    attrTrouve.Valeur = _it.Champ7Value;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }
                // champs generic 8
                if (_it.Champ8Libelle != null && _it.Champ8Libelle != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = _it.Champ8Libelle;
                    attrTrouve.Valeur = _it.Champ8Value;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // attrTrouve is null here only when none of the eight labels passed its test, so
                // this branch runs for a valid generic item whose labels are all null or empty.
                if (attrTrouve == null) {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Marque";
                    attrTrouve.Valeur = "Peugeot";
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Année";
                    attrTrouve.Valeur = "1996";
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

            }
            // Every path returns the list, empty when the guard failed, so this method never
            // returns null to its callers.
            return retour;
        }

        /// <summary>
        /// Builds the attribute list of a MaterielTP item from its many named fields, in a fixed
        /// order. Three kinds of block are used. Fifteen string fields are always added, with null
        /// turned into an empty Valeur. The remaining string fields are added only when they are
        /// neither null nor empty. Boolean flags add an entry with Valeur "oui" only when true. A
        /// valid item whose strings are all null and whose flags are all false therefore still
        /// yields fifteen entries, each with an empty Valeur. If the guard fails, the list comes
        /// back empty.
        /// </summary>
        public ObjetAttributList CreateListObjetAttributForMatTP(MaterielTP _it) {
            // The list is created before the guard, so a null, unsaved or wrong-group item gets an
            // empty list rather than null.
            ObjetAttributList retour = new ObjetAttributList();
            // The checks run left to right, so a null _it ends the test before IdItem is read. An
            // item with a positive IdItem but the Generic or BienImmobilier group value also
            // fails, and the method skips every block.
            if (_it != null && _it.IdItem > 0 && _it.IdItemGroup == (int)ItemGroupTypeEnum.MaterielTP) {
                // This variable is reused by every block. Each block that adds an entry assigns a
                // new object first, so the list never holds the same instance twice.
                ObjetAttribut attrTrouve = null;

                // Marque
                attrTrouve = new ObjetAttribut();
                // Every entry in this method gets the Standard group and the item's IdItem.
                attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                attrTrouve.IdItem = _it.IdItem;
                attrTrouve.Libelle = "Marque";
                // Marque is one of the always-present entries. A null Marque becomes "" so the
                // entry is still added: Marque null gives Libelle "Marque" with Valeur "". It is
                // always the first entry in a valid item's list.
                attrTrouve.Valeur = _it.Marque != null ? _it.Marque : "";
                attrTrouve.ShowInAnnonceInternet = true;
                attrTrouve.ShowInDescriptionRapide = true;
                retour.Add(attrTrouve);

                // Modele
                if (_it.Modele != null && _it.Modele != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Modèle";
                    attrTrouve.Valeur = _it.Modele;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Annee
                if (_it.Annee != null && _it.Annee != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Année";
                    attrTrouve.Valeur = _it.Annee;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Longueur
                attrTrouve = new ObjetAttribut();
                attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                attrTrouve.IdItem = _it.IdItem;
                attrTrouve.Libelle = "Longueur";
                // Longueur, Largeur and Hauteur are always added. A null value becomes "", so
                // these three entries exist even when no size is known.
                attrTrouve.Valeur = _it.Longueur != null ? _it.Longueur : "";
                attrTrouve.ShowInAnnonceInternet = true;
                attrTrouve.ShowInDescriptionRapide = true;
                retour.Add(attrTrouve);

                // Largeur
                attrTrouve = new ObjetAttribut();
                attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                attrTrouve.IdItem = _it.IdItem;
                attrTrouve.Libelle = "Largeur";
                // Largeur follows the same null-to-empty rule as Longueur: a null Largeur gives
                // the label Largeur with an empty Valeur.
                attrTrouve.Valeur = _it.Largeur != null ? _it.Largeur : "";
                attrTrouve.ShowInAnnonceInternet = true;
                attrTrouve.ShowInDescriptionRapide = true;
                retour.Add(attrTrouve);

                // Hauteur
                attrTrouve = new ObjetAttribut();
                attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                attrTrouve.IdItem = _it.IdItem;
                attrTrouve.Libelle = "Hauteur";
                // Hauteur is the last of the three fixed size entries. After these blocks a valid
                // item already has at least four entries, counting Marque.
                attrTrouve.Valeur = _it.Hauteur != null ? _it.Hauteur : "";
                attrTrouve.ShowInAnnonceInternet = true;
                attrTrouve.ShowInDescriptionRapide = true;
                retour.Add(attrTrouve);

                // Empattement
                if (_it.Empattement != null && _it.Empattement != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Empattement";
                    attrTrouve.Valeur = _it.Empattement;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // GardeAuSol
                if (_it.GardeAuSol != null && _it.GardeAuSol != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Garde au sol";
                    attrTrouve.Valeur = _it.GardeAuSol;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Diametre
                attrTrouve = new ObjetAttribut();
                attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                attrTrouve.IdItem = _it.IdItem;
                attrTrouve.Libelle = "Diamètre";
                // Diametre is always added, with null giving "". Its entry therefore sits between
                // the optional GardeAuSol and LargeurTravail entries, whatever those hold.
                attrTrouve.Valeur = _it.Diametre != null ? _it.Diametre : "";
                attrTrouve.ShowInAnnonceInternet = true;
                attrTrouve.ShowInDescriptionRapide = true;
                retour.Add(attrTrouve);

                // LargeurTravail
                if (_it.LargeurTravail != null && _it.LargeurTravail != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Largeur de travail";
                    attrTrouve.Valeur = _it.LargeurTravail;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // HauteurTravail
                if (_it.HauteurTravail != null && _it.HauteurTravail != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Hauteur de travail";
                    attrTrouve.Valeur = _it.HauteurTravail;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }


                // DiametreTravail
                if (_it.DiametreTravail != null && _it.DiametreTravail != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Diamètre de travail";
                    attrTrouve.Valeur = _it.DiametreTravail;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }


                // Autonomie
                attrTrouve = new ObjetAttribut();
                attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                attrTrouve.IdItem = _it.IdItem;
                attrTrouve.Libelle = "Autonomie";
                // Autonomie is always added, with null giving "". It is the sixth of the fifteen
                // always-present entries, after Marque, Longueur, Largeur, Hauteur and Diametre.
                attrTrouve.Valeur = _it.Autonomie != null ? _it.Autonomie : "";
                attrTrouve.ShowInAnnonceInternet = true;
                attrTrouve.ShowInDescriptionRapide = true;
                retour.Add(attrTrouve);


                // Dimension repliee
                if (_it.DimensionReplier != null && _it.DimensionReplier != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Dimension repliée";
                    attrTrouve.Valeur = _it.DimensionReplier;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // CapaciteBenne
                if (_it.CapaciteBenne != null && _it.CapaciteBenne != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Capacité benne";
                    attrTrouve.Valeur = _it.CapaciteBenne;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }


                // DimensionBenne
                if (_it.DimensionBenne != null && _it.DimensionBenne != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Dimension benne";
                    attrTrouve.Valeur = _it.DimensionBenne;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }


                // DimensionPlateau
                if (_it.DimensionPlateau != null && _it.DimensionPlateau != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Dimension plateau";
                    attrTrouve.Valeur = _it.DimensionPlateau;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Fourche
                if (_it.Fourche != null && _it.Fourche != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Fourches";
                    attrTrouve.Valeur = _it.Fourche;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // CapaciteLevage1
                attrTrouve = new ObjetAttribut();
                attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                attrTrouve.IdItem = _it.IdItem;
                attrTrouve.Libelle = "Capacité levage 1";
                // CapaciteLevage1 and CapaciteLevage2 are both always present, with null giving
                // "". A list therefore shows two Capacité levage entries even when only the first
                // value is known.
                attrTrouve.Valeur = _it.CapaciteLevage1 != null ? _it.CapaciteLevage1 : "";
                attrTrouve.ShowInAnnonceInternet = true;
                attrTrouve.ShowInDescriptionRapide = true;
                retour.Add(attrTrouve);

                // CapaciteLevage2
                attrTrouve = new ObjetAttribut();
                attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                attrTrouve.IdItem = _it.IdItem;
                attrTrouve.Libelle = "Capacité levage 2";
                // Example: CapaciteLevage1 "2 t" with CapaciteLevage2 null gives "Capacité levage
                // 1"/"2 t" followed by "Capacité levage 2"/"".
                attrTrouve.Valeur = _it.CapaciteLevage2 != null ? _it.CapaciteLevage2 : "";
                attrTrouve.ShowInAnnonceInternet = true;
                attrTrouve.ShowInDescriptionRapide = true;
                retour.Add(attrTrouve);

                // HauteurLevage
                attrTrouve = new ObjetAttribut();
                attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                attrTrouve.IdItem = _it.IdItem;
                attrTrouve.Libelle = "Hauteur levage";
                // HauteurLevage is always added, even when null, in which case its Valeur is
                // empty. It closes the run of three fixed lifting entries.
                attrTrouve.Valeur = _it.HauteurLevage != null ? _it.HauteurLevage : "";
                attrTrouve.ShowInAnnonceInternet = true;
                attrTrouve.ShowInDescriptionRapide = true;
                retour.Add(attrTrouve);

                // HauteurDeversement
                if (_it.HauteurDeversement != null && _it.HauteurDeversement != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Hauteur déversement";
                    attrTrouve.Valeur = _it.HauteurDeversement;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // EffortRelevage
                if (_it.EffortRelevage != null && _it.EffortRelevage != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Effort relevage";
                    attrTrouve.Valeur = _it.EffortRelevage;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Bennage
                if (_it.Bennage != null && _it.Bennage != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Bennage";
                    attrTrouve.Valeur = _it.Bennage;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Portee
                if (_it.Portee != null && _it.Portee != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Portée";
                    attrTrouve.Valeur = _it.Portee;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }


                // PorteeAPlat
                if (_it.PorteeAPlat != null && _it.PorteeAPlat != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Portée à plat";
                    attrTrouve.Valeur = _it.PorteeAPlat;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }


                // Profondeur
                if (_it.Profondeur != null && _it.Profondeur != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Profondeur";
                    attrTrouve.Valeur = _it.Profondeur;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // ProfondeurFouille
                if (_it.Prof_Fouille != null && _it.Prof_Fouille != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Profondeur fouille";
                    attrTrouve.Valeur = _it.Prof_Fouille;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }


                // ProfondeurCoupe
                if (_it.ProfondeurCoupe != null && _it.ProfondeurCoupe != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Profondeur coupe";
                    attrTrouve.Valeur = _it.ProfondeurCoupe;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // SortieTelescopique
                if (_it.SortieTelescopique != null && _it.SortieTelescopique != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Sortie téléscopique";
                    attrTrouve.Valeur = _it.SortieTelescopique;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // RayonAction
                if (_it.RayonAction != null && _it.RayonAction != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Rayon d'action";
                    attrTrouve.Valeur = _it.RayonAction;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // RayonBraquage
                if (_it.RayonBraquage != null && _it.RayonBraquage != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Rayon de braquage";
                    attrTrouve.Valeur = _it.RayonBraquage;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Poids
                attrTrouve = new ObjetAttribut();
                attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                attrTrouve.IdItem = _it.IdItem;
                attrTrouve.Libelle = "Poids";
                // Poids is always added, with null giving "", while PoidsPTAC and PoidsPTRA after
                // it are optional. An item with only PoidsPTAC "3500 kg" shows Poids with an empty
                // value, then "Poids PTAC"/"3500 kg".
                attrTrouve.Valeur = _it.Poids != null ? _it.Poids : "";
                attrTrouve.ShowInAnnonceInternet = true;
                attrTrouve.ShowInDescriptionRapide = true;
                retour.Add(attrTrouve);

                // PoidsPTAC
                if (_it.PoidsPTAC != null && _it.PoidsPTAC != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Poids PTAC";
                    attrTrouve.Valeur = _it.PoidsPTAC;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // PoidsPTRA
                if (_it.PoidsPTRA != null && _it.PoidsPTRA != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Poids PTRA";
                    attrTrouve.Valeur = _it.PoidsPTRA;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Boolean options begin here. Each adds an entry with the fixed Valeur "oui" only
                // when the flag equals true. A false flag adds nothing, so no entry ever carries a
                // negative value. The explicit == true also compiles for a nullable flag, where
                // null is treated like false.
                if (_it.PriseForceAvant == true) {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Prise force avant";
                    attrTrouve.Valeur = "oui";
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // PriseForceArriere is checked on its own, so an item can list the rear option
                // without the front one. When both are true, the front entry comes first.
                if (_it.PriseForceArriere == true) {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Prise force arrière";
                    attrTrouve.Valeur = "oui";
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Cabine adds "Cabine"/"oui" when true. The list has no entry for a false value; a
                // missing entry is what stands for false.
                if (_it.Cabine == true) {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Cabine";
                    attrTrouve.Valeur = "oui";
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // When Frigorifique is true, the entry gets the fixed Valeur "oui". The flag's own
                // value is never copied.
                if (_it.Frigorifique == true) {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Frigorifique";
                    attrTrouve.Valeur = "oui";
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Climatisation and Chauffage are separate flags. If both are true, the list gets
                // two entries, Climatisation then Chauffage.
                if (_it.Climatisation == true) {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Climatisation";
                    attrTrouve.Valeur = "oui";
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // When both flags are set, Chauffage follows Climatisation in the list.
                if (_it.Chauffage == true) {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Chauffage";
                    attrTrouve.Valeur = "oui";
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // When Homologuer is true, it adds an entry with the fixed label set below and the
                // Valeur "oui".
                if (_it.Homologuer == true) {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Homologuation";
                    attrTrouve.Valeur = "oui";
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // MarcheAvant and MarcheArriere are independent flags. An item with both true gets
                // two entries.
                if (_it.MarcheAvant == true) {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Marche avant";
                    attrTrouve.Valeur = "oui";
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // When both flags are true, the MarcheArriere entry comes right after MarcheAvant.
                if (_it.MarcheArriere == true) {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Marche arrière";
                    attrTrouve.Valeur = "oui";
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // When Telecommande is true, it adds "Télécommande"/"oui".
                if (_it.Telecommande == true) {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Télécommande";
                    attrTrouve.Valeur = "oui";
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Autoporter and Tracter are tested separately and can both be true, which gives
                // two entries.
                if (_it.Autoporter == true) {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Autoporté";
                    attrTrouve.Valeur = "oui";
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // When Tracter is true, it adds the Tracté entry, after Autoporté if that entry
                // was added.
                if (_it.Tracter == true) {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Tracté";
                    attrTrouve.Valeur = "oui";
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Laser follows the same rule as the other flags: no entry when false.
                if (_it.Laser == true) {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Laser";
                    attrTrouve.Valeur = "oui";
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // When Etanche is true, it adds "Etanche"/"oui" with both visibility flags true,
                // like every boolean entry in this method.
                if (_it.Etanche == true) {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Etanche";
                    attrTrouve.Valeur = "oui";
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Treuil follows the same true-only rule.
                if (_it.Treuil == true) {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Treuil";
                    attrTrouve.Valeur = "oui";
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Isolation flag. Its label is the same text as the field name.
                if (_it.Isolation == true) {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Isolation";
                    attrTrouve.Valeur = "oui";
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // When ArceauSecurite is true, it adds "Arceau sécurité"/"oui".
                if (_it.ArceauSecurite == true) {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Arceau sécurité";
                    attrTrouve.Valeur = "oui";
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Roue and Chenille are separate flags, so both can appear. Their labels are the
                // plurals Roues and Chenilles.
                if (_it.Roue == true) {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Roues";
                    attrTrouve.Valeur = "oui";
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // When both are true, Chenille follows Roue.
                if (_it.Chenille == true) {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Chenilles";
                    attrTrouve.Valeur = "oui";
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // When Lumiere is true, it adds the Lumières entry.
                if (_it.Lumiere == true) {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Lumières";
                    attrTrouve.Valeur = "oui";
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // When Camera is true, it adds "Caméra"/"oui".
                if (_it.Camera == true) {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Caméra";
                    attrTrouve.Valeur = "oui";
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // When PuceRFID is true, it adds "Puce RFID"/"oui".
                if (_it.PuceRFID == true) {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Puce RFID";
                    attrTrouve.Valeur = "oui";
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // AvertisseurSonor is the last of the 23 flags. With all 23 true, a valid item
                // gets 23 extra entries, each with Valeur "oui". After this block the fields are
                // text again.
                if (_it.AvertisseurSonor == true) {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Avertisseur sonor";
                    attrTrouve.Valeur = "oui";
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }




                // Moteur
                if (_it.Moteur != null && _it.Moteur != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Moteur";
                    attrTrouve.Valeur = _it.Moteur;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Cylindree
                if (_it.Cylindree != null && _it.Cylindree != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Cylindrée";
                    attrTrouve.Valeur = _it.Cylindree;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // RoueMotrice
                if (_it.RoueMotrice != null && _it.RoueMotrice != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Roues Motrices";
                    attrTrouve.Valeur = _it.RoueMotrice;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // RoueDirectrice
                if (_it.RoueDirectrice != null && _it.RoueDirectrice != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Roues directrices";
                    attrTrouve.Valeur = _it.RoueDirectrice;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Essieu
                if (_it.Essieu != null && _it.Essieu != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Essieu";
                    attrTrouve.Valeur = _it.Essieu;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Carburant
                attrTrouve = new ObjetAttribut();
                attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                attrTrouve.IdItem = _it.IdItem;
                attrTrouve.Libelle = "Carburant";
                // Carburant, CapaciteReservoir, Consommation and NombreVitesse form a run of four
                // always-present entries, each turning null into "".
                attrTrouve.Valeur = _it.Carburant != null ? _it.Carburant : "";
                attrTrouve.ShowInAnnonceInternet = true;
                attrTrouve.ShowInDescriptionRapide = true;
                retour.Add(attrTrouve);

                // CapaciteReservoir
                attrTrouve = new ObjetAttribut();
                attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                attrTrouve.IdItem = _it.IdItem;
                attrTrouve.Libelle = "Capacite Réservoir";
                // CapaciteReservoir is always added. A null value gives the "Capacite Réservoir"
                // label with an empty Valeur.
                attrTrouve.Valeur = _it.CapaciteReservoir != null ? _it.CapaciteReservoir : "";
                attrTrouve.ShowInAnnonceInternet = true;
                attrTrouve.ShowInDescriptionRapide = true;
                retour.Add(attrTrouve);

                // Consommation
                attrTrouve = new ObjetAttribut();
                attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                attrTrouve.IdItem = _it.IdItem;
                attrTrouve.Libelle = "Consommation";
                // Consommation is always added. Null becomes "", so the entry is present even when
                // no figure is known.
                attrTrouve.Valeur = _it.Consommation != null ? _it.Consommation : "";
                attrTrouve.ShowInAnnonceInternet = true;
                attrTrouve.ShowInDescriptionRapide = true;
                retour.Add(attrTrouve);

                // NombreVitesse
                attrTrouve = new ObjetAttribut();
                attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                attrTrouve.IdItem = _it.IdItem;
                attrTrouve.Libelle = "Nombre vitesse";
                // NombreVitesse is held as text, so a value such as "6" is copied unchanged and
                // null gives "". The entry is added in every case.
                attrTrouve.Valeur = _it.NombreVitesse != null ? _it.NombreVitesse : "";
                attrTrouve.ShowInAnnonceInternet = true;
                attrTrouve.ShowInDescriptionRapide = true;
                retour.Add(attrTrouve);

                // Transmission
                if (_it.Transmission != null && _it.Transmission != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Transmission";
                    attrTrouve.Valeur = _it.Transmission;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Deport
                if (_it.Deport != null && _it.Deport != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Déport";
                    attrTrouve.Valeur = _it.Deport;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Attelage
                if (_it.Attelage != null && _it.Attelage != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Attelage";
                    attrTrouve.Valeur = _it.Attelage;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // DentCouteaux
                if (_it.DentCouteaux != null && _it.DentCouteaux != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Dents / couteaux";
                    attrTrouve.Valeur = _it.DentCouteaux;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // FrequenceVibration
                if (_it.FrequenceVibration != null && _it.FrequenceVibration != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Fréquence Vibration";
                    attrTrouve.Valeur = _it.FrequenceVibration;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // VitesseRotation
                if (_it.VitesseRotation != null && _it.VitesseRotation != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Vitesse rotation";
                    attrTrouve.Valeur = _it.VitesseRotation;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // ForceCentrifuge
                if (_it.ForceCentrifuge != null && _it.ForceCentrifuge != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Force centrifuge";
                    attrTrouve.Valeur = _it.ForceCentrifuge;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // ForceDeFrappe
                if (_it.ForceDeFrappe != null && _it.ForceDeFrappe != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Force frappe";
                    attrTrouve.Valeur = _it.ForceDeFrappe;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }


                // Puissance
                attrTrouve = new ObjetAttribut();
                attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                attrTrouve.IdItem = _it.IdItem;
                attrTrouve.Libelle = "Puissance";
                // Puissance is the fifteenth and last always-present entry, with null giving "".
                // PuissanceRequise and PuissanceFournie after it are optional.
                attrTrouve.Valeur = _it.Puissance != null ? _it.Puissance : "";
                attrTrouve.ShowInAnnonceInternet = true;
                attrTrouve.ShowInDescriptionRapide = true;
                retour.Add(attrTrouve);

                // PuissanceRequise
                if (_it.PuissanceRequise != null && _it.PuissanceRequise != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Puissance requise";
                    attrTrouve.Valeur = _it.PuissanceRequise;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // PuissanceFournie
                if (_it.PuissanceFournie != null && _it.PuissanceFournie != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Puissance fournie";
                    attrTrouve.Valeur = _it.PuissanceFournie;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Inclinaison
                if (_it.Inclinaison != null && _it.Inclinaison != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Inclinaison";
                    attrTrouve.Valeur = _it.Inclinaison;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Precision
                if (_it.Precision != null && _it.Precision != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Précision";
                    attrTrouve.Valeur = _it.Precision;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Pression
                if (_it.Pression != null && _it.Pression != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Pression";
                    attrTrouve.Valeur = _it.Pression;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }


                // Couple
                if (_it.Couple != null && _it.Couple != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Couple";
                    attrTrouve.Valeur = _it.Couple;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Cadence
                if (_it.Cadence != null && _it.Cadence != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Cadence";
                    attrTrouve.Valeur = _it.Cadence;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Debit
                if (_it.Debit != null && _it.Debit != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Débit";
                    attrTrouve.Valeur = _it.Debit;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // VitesseMaxi
                if (_it.VitesseMaxi != null && _it.VitesseMaxi != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Vitesse maxi";
                    attrTrouve.Valeur = _it.VitesseMaxi;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Position
                if (_it.Position != null && _it.Position != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Position";
                    attrTrouve.Valeur = _it.Position;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Structure
                if (_it.StructureItem != null && _it.StructureItem != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Structure";
                    attrTrouve.Valeur = _it.StructureItem;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // xxx
                if (_it.Cadence != null && _it.Cadence != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "xxx";
                    attrTrouve.Valeur = _it.Cadence;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Voltage
                if (_it.Voltage != null && _it.Voltage != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Voltage";
                    attrTrouve.Valeur = _it.Voltage;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Amperage
                if (_it.Amperage != null && _it.Amperage != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Ampérage";
                    attrTrouve.Valeur = _it.Amperage;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Temperature
                if (_it.Temperature != null && _it.Temperature != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Température";
                    attrTrouve.Valeur = _it.Temperature;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Palier
                if (_it.Palier != null && _it.Palier != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Palier";
                    attrTrouve.Valeur = _it.Palier;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Matiere
                if (_it.Matiere != null && _it.Matiere != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Matière";
                    attrTrouve.Valeur = _it.Matiere;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Bruit
                if (_it.Bruit != null && _it.Bruit != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Bruit";
                    attrTrouve.Valeur = _it.Bruit;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Chassis
                if (_it.Chassis != null && _it.Chassis != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Chassis";
                    attrTrouve.Valeur = _it.Chassis;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Freins
                if (_it.Freins != null && _it.Freins != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Freins";
                    attrTrouve.Valeur = _it.Freins;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Porte
                if (_it.Porte != null && _it.Porte != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Portes";
                    attrTrouve.Valeur = _it.Porte;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Contenance
                if (_it.Contenance != null && _it.Contenance != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Contenance";
                    attrTrouve.Valeur = _it.Contenance;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Surface
                if (_it.Surface != null && _it.Surface != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Surface";
                    attrTrouve.Valeur = _it.Surface;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Nacelle
                if (_it.Nacelle != null && _it.Nacelle != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Nacelle";
                    attrTrouve.Valeur = _it.Nacelle;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Utilisation
                if (_it.Utilisation != null && _it.Utilisation != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Type utilisation";
                    attrTrouve.Valeur = _it.Utilisation;
                    attrTrouve.ShowInAnnonceInternet = true;
                    // ShowInDescriptionRapide is false here, so this entry goes to the internet
                    // listing but not to the short description. It is the first entry in this
                    // method with that setting.
                    attrTrouve.ShowInDescriptionRapide = false;
                    retour.Add(attrTrouve);
                }

                // Catégorie
                if (_it.Categorie != null && _it.Categorie != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Catégorie";
                    attrTrouve.Valeur = _it.Categorie;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Groupe
                if (_it.Groupe != null && _it.Groupe != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Groupe";
                    attrTrouve.Valeur = _it.Groupe;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Discipline
                if (_it.Discipline != null && _it.Discipline != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Discipline";
                    attrTrouve.Valeur = _it.Discipline;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // NbPlace
                if (_it.NbPlace != null && _it.NbPlace != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Nb place";
                    attrTrouve.Valeur = _it.NbPlace;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // NbPlaceAssise
                if (_it.NbPlaceAssise != null && _it.NbPlaceAssise != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Nb place assise";
                    attrTrouve.Valeur = _it.NbPlaceAssise;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // NbCouchage
                if (_it.NbCouchage != null && _it.NbCouchage != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Nb couchage";
                    attrTrouve.Valeur = _it.NbCouchage;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Coffre
                if (_it.Coffre != null && _it.Coffre != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Coffre";
                    attrTrouve.Valeur = _it.Coffre;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Dimension
                if (_it.Dimension != null && _it.Dimension != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Dimension";
                    attrTrouve.Valeur = _it.Dimension;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Envergure
                if (_it.Envergure != null && _it.Envergure != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Envergure";
                    attrTrouve.Valeur = _it.Envergure;
                    attrTrouve.ShowInAnnonceInternet = true;
                    // Envergure is kept out of the short description but still shown in the
                    // internet listing.
                    attrTrouve.ShowInDescriptionRapide = false;
                    retour.Add(attrTrouve);
                }

                // Taille
                if (_it.Taille != null && _it.Taille != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Taille";
                    attrTrouve.Valeur = _it.Taille;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // TirantEau
                if (_it.TirantEau != null && _it.TirantEau != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Tirant d'eau";
                    attrTrouve.Valeur = _it.TirantEau;
                    attrTrouve.ShowInAnnonceInternet = true;
                    // Like Envergure, this entry is excluded from the short description only.
                    attrTrouve.ShowInDescriptionRapide = false;
                    retour.Add(attrTrouve);
                }

                // Volume
                if (_it.Volume != null && _it.Volume != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Volume";
                    attrTrouve.Valeur = _it.Volume;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Amplification
                if (_it.Amplification != null && _it.Amplification != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Amplification";
                    attrTrouve.Valeur = _it.Amplification;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Alimentation
                if (_it.Alimentation != null && _it.Alimentation != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Alimentation";
                    attrTrouve.Valeur = _it.Alimentation;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // Batterie
                if (_it.Batterie != null && _it.Batterie != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Batterie";
                    attrTrouve.Valeur = _it.Batterie;
                    attrTrouve.ShowInAnnonceInternet = true;
                    // Batterie is left out of the short description while staying in the internet
                    // listing.
                    attrTrouve.ShowInDescriptionRapide = false;
                    retour.Add(attrTrouve);
                }

                // ChargeUtile
                if (_it.ChargeUtile != null && _it.ChargeUtile != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Charge utile";
                    attrTrouve.Valeur = _it.ChargeUtile;
                    attrTrouve.ShowInAnnonceInternet = true;
                    // ChargeUtile is hidden from the short description, while ChargeMaxi below is
                    // shown there.
                    attrTrouve.ShowInDescriptionRapide = false;
                    retour.Add(attrTrouve);
                }

                // ChargeMaxi
                if (_it.ChargeMaxi != null && _it.ChargeMaxi != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Charge maxi";
                    attrTrouve.Valeur = _it.ChargeMaxi;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = true;
                    retour.Add(attrTrouve);
                }

                // ClassementFeu
                if (_it.ClassementFeu != null && _it.ClassementFeu != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Classement feu";
                    attrTrouve.Valeur = _it.ClassementFeu;
                    attrTrouve.ShowInAnnonceInternet = true;
                    // ClassementFeu appears in the internet listing only.
                    attrTrouve.ShowInDescriptionRapide = false;
                    retour.Add(attrTrouve);
                }

                // Effets
                if (_it.Effets != null && _it.Effets != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Effets";
                    attrTrouve.Valeur = _it.Effets;
                    attrTrouve.ShowInAnnonceInternet = true;
                    // Effets is excluded from the short description.
                    attrTrouve.ShowInDescriptionRapide = false;
                    retour.Add(attrTrouve);
                }


                // ForceArrachement
                if (_it.ForceArrachement != null && _it.ForceArrachement != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Force arrachement";
                    attrTrouve.Valeur = _it.ForceArrachement;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = false;
                    retour.Add(attrTrouve);
                }

                // Temps0a100kmh
                if (_it.Temps0a100kmh != null && _it.Temps0a100kmh != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "0 à 100 km/h";
                    attrTrouve.Valeur = _it.Temps0a100kmh;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = false;
                    retour.Add(attrTrouve);
                }

                // Temps1000mDA
                if (_it.Temps1000mDA != null && _it.Temps1000mDA != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "1000m DA";
                    attrTrouve.Valeur = _it.Temps1000mDA;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = false;
                    retour.Add(attrTrouve);
                }

                // Rendement
                if (_it.Rendement != null && _it.Rendement != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Rendement";
                    attrTrouve.Valeur = _it.Rendement;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = false;
                    retour.Add(attrTrouve);
                }

                // RegimeMoteur
                if (_it.RegimeMoteur != null && _it.RegimeMoteur != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Régime moteur";
                    attrTrouve.Valeur = _it.RegimeMoteur;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = false;
                    retour.Add(attrTrouve);
                }

                // Turbo
                if (_it.Turbo != null && _it.Turbo != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Turbo";
                    attrTrouve.Valeur = _it.Turbo;
                    attrTrouve.ShowInAnnonceInternet = true;
                    attrTrouve.ShowInDescriptionRapide = false;
                    retour.Add(attrTrouve);
                }

                // Palmares
                if (_it.Palmares != null && _it.Palmares != "") {
                    attrTrouve = new ObjetAttribut();
                    attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                    attrTrouve.IdItem = _it.IdItem;
                    attrTrouve.Libelle = "Palmares";
                    attrTrouve.Valeur = _it.Palmares;
                    // This is the one entry in the class with ShowInAnnonceInternet false. With
                    // both flags false, it stays in the list but is marked for neither output.
                    attrTrouve.ShowInAnnonceInternet = false;
                    attrTrouve.ShowInDescriptionRapide = false;
                    retour.Add(attrTrouve);
                }

            }
            // The list is returned in every case, holding anywhere from zero entries (failed
            // guard) up to one per block. A valid item gets at least the fifteen fixed entries.
            return retour;
        }

        #region Bien immobilier attributs
        /// <summary>
        /// Builds the attribute list for a BienImmobilier item, behind the same three-part guard as
        /// the other methods. No block here is conditional, so a valid item always gets exactly
        /// three entries, in the Standard group, with its IdItem and both visibility flags true.
        /// </summary>
        public ObjetAttributList CreateListObjetAttributForBienImmo(BienImmobilier _it) {
            // The list is created before the guard, so an invalid item gets an empty list rather
            // than null.
            ObjetAttributList retour = new ObjetAttributList();
            // A null item, a non-positive IdItem, or an IdItemGroup holding another group's value
            // all skip the three blocks and return the empty list.
            if (_it != null && _it.IdItem > 0 && _it.IdItemGroup == (int)ItemGroupTypeEnum.BienImmobilier) {
                // This variable is reused across the three blocks, and each block assigns it a new
                // object before setting properties.
                ObjetAttribut attrTrouve = null;

                // Emplacement
                attrTrouve = new ObjetAttribut();
                // These entries get the same Standard group and IdItem as those built by the other
                // methods.
                attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                attrTrouve.IdItem = _it.IdItem;
                attrTrouve.Libelle = "Emplacement";
                attrTrouve.Valeur = "n°151";
                attrTrouve.ShowInAnnonceInternet = true;
                attrTrouve.ShowInDescriptionRapide = true;
                retour.Add(attrTrouve);

                // Type
                attrTrouve = new ObjetAttribut();
                attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                attrTrouve.IdItem = _it.IdItem;
                attrTrouve.Libelle = "Type";
                attrTrouve.Valeur = "T3";
                attrTrouve.ShowInAnnonceInternet = true;
                attrTrouve.ShowInDescriptionRapide = true;
                retour.Add(attrTrouve);

                // Meuble
                attrTrouve = new ObjetAttribut();
                attrTrouve.IdGroupeAttribut = (int)ObjetAttributGroupeEnum.Standard;
                attrTrouve.IdItem = _it.IdItem;
                attrTrouve.Libelle = "Meublé";
                attrTrouve.Valeur = "oui";
                attrTrouve.ShowInAnnonceInternet = true;
                attrTrouve.ShowInDescriptionRapide = true;
                retour.Add(attrTrouve);

            }
            // Returns the list: three entries for a valid item, none otherwise.
            return retour;
        }
        #endregion
    }
}
