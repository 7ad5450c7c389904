''' <summary>
''' Invoice statuses under the names CtrlFactureWpf uses. The stored values are those of
''' StatutFactureEnum, which the services and the invoice lists read (Facture2018Helper,
''' CtrlFactures). FacturePasAvalider is the 0 of a new header; FacturePaye and AvoirRembourse have
''' no stored status and no code writes them.
''' </summary>
Public Enum StatutFacture2018Enum As Short
    FacturePasAvalider = 0
    FactureEstimeAvalider = StatutFactureEnum.FactureBrouillon
    FacturePasAvaliderAvecNumerotationChoisie = StatutFactureEnum.FactureBrouillonAvecNumeroManuel
    FactureEditerNonIntegrer = StatutFactureEnum.FactureEditee
    FactureEditerSaufIntegration = StatutFactureEnum.FactureEditee
    FactureIntegre = StatutFactureEnum.FactureIntegrerEnCompta
    FacturePayeAcompteDeduite = StatutFactureEnum.FactureAcompteIntegreeEtDeduite
    FactureAcompteEstimeAvalider = StatutFactureEnum.FactureAcompteBrouillon
    FactureAcompteAvaliderAvecNumerotationChoisie = StatutFactureEnum.FactureAcompteBrouillonAvecNumeroManuel
    FactureAcompteEditerNonIntegrer = StatutFactureEnum.FactureAcompteEditee
    FactureAcompteEditerSaufIntegration = StatutFactureEnum.FactureAcompteEditee
    FactureAcompteEstimeNonAvalider = StatutFactureEnum.FactureAcompteEditeeEtUtilisee
    FactureAcompteIntegre = StatutFactureEnum.FactureAcompteIntegree
    AvoirEstimeAvalider = StatutFactureEnum.AvoirBrouillon
    AvoirAvaliderAvecNumerotationChoisie = StatutFactureEnum.AvoirBrouillonAvecNumeroManuel
    AvoirEditerNonIntegre = StatutFactureEnum.AvoirEditer
    AvoirEditerSaufIntegration = StatutFactureEnum.AvoirEditer
    AvoirIntegre = StatutFactureEnum.AvoirIntegrerEnCompta
    DevisEditerNonIntegre = StatutFactureEnum.Devis
    DevisAvaliderAvecNumerotationChoisie = StatutFactureEnum.DevisAvecNumeroManuel
    FacturePaye = 40
    AvoirRembourse = 41
End Enum

''' <summary>
''' Types of the invoice lines that deduct a down payment or earnest money, after the types of
''' EnumTypeLigneComplFacture (1000-1006). Normal lines have type 0.
''' </summary>
Public Enum TypeLigneFactureEnum As Short
    Acompte = 1007
    Arrhes = 1008
End Enum

''' <summary>
''' Status of a deposit invoice already deducted in the final invoice (StatutFactureEnum).
''' </summary>
Public Enum Facture2018ProgressStatusEnum As Short
    AvoirUtilisePourFacturationReelle = StatutFactureEnum.FactureAcompteIntegreeEtDeduite
End Enum

''' <summary>
''' Payment mode ids; 0 is no payment mode chosen.
''' </summary>
Public Enum ModeReglementEnum As Short
    Aucun = 0
End Enum
