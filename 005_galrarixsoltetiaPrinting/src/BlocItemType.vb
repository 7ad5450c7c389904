''' <summary>
''' Values of LigneGrille.TypeLigneGrille: what a line of a contract grid holds. The numbers are
''' those the grid builders write and the contract lines keep in the database.
''' </summary>
Public Enum BlocItemType As Short
    LigneLocation = 1
    Livraison = 10
    ReductionLoc = 20
    ReductionLivr = 21
    LigneAssurance = 23
    LigneSaisieManuelle = 24
    LigneTva = 25
    FraisMiseEnRoute = 30
    NettoyageRestitution = 31
    FraisCarburant = 32
    FraisReparation = 33
    FraisDivers = 34
    Ahrres = 35
    Acompte = 36
    HonoraireAgence = 37
    NettoyageFinSejour = 38
    FournitureDrap = 39
    FournitureLinge = 40
    FournitureVaisselle = 41
    FournitureOrdi = 42
    FemmeMenage = 43
    Internet = 44
    Wifi = 45
    Elec = 46
    Chauffage = 47
    Eau = 48
    Gaz = 49
    TaxeSejour = 50
    Animaux = 51
    AdulteSupplementaire = 52
    EnfantSupplementaine = 53
    Vehicule = 54
    Loisir = 55
    Tel = 56
End Enum
