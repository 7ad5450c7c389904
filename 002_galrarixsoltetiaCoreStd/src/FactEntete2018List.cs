/*
 * Keeps a list of invoice headers with a lookup by id and an in-memory filter driven by
 * FactEntete2018Filtre. GetByFiltre applies eight of the filter's criteria: four ids, the invoice
 * number, the status code, and the creation and due-date periods. A header is kept only if every
 * one of those criteria that is set holds for it.
 */
using System;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class FactEntete2018List : List<FactEntete2018>
    {
        public FactEntete2018List() : base() { }

        public FactEntete2018List(IEnumerable<FactEntete2018> collection) : base(collection) { }

        #region GETBY
#pragma warning disable S4136 // Method overloads should be grouped together
        /// <summary>
        /// Find returns the first header with that id, or null when none has it.
        /// </summary>
        public FactEntete2018 GetById(int id) => Find(it => it.Id == id);
#pragma warning restore S4136 // Method overloads should be grouped together

        /// <summary>
        /// A null filter gives an empty list. Criteria outside the eight tested below, such as the
        /// status and type lists, DateEdition, NombreFactureMaxi or UniquementFactureNonSoldee,
        /// have no effect here.
        /// </summary>
        public FactEntete2018List GetByFiltre(FactEntete2018Filtre f)
        {
            FactEntete2018List retour = new FactEntete2018List();
            if (f != null)
            {
#pragma warning disable CC0021 // Use nameof
                                    // Any exception raised while filtering is caught without being
                                    // rethrown, and the method then returns the headers collected
                                    // up to that point.
                                    try
                {
                    // When none of the eight criteria is set, the method returns this same list
                    // instance rather than a copy, so changes to the result also change this list.
                    if ((f.HasRestrictionByIdEntete()) || (f.HasRestrictionByIdClientFacturer())
                        || (f.HasRestrictionByIdAgenceVendeur())
                        || (f.HasRestrictionByNumFacture())
                        || (f.HasRestrictionByStatut())
                        || (f.HasRestrictionByIdMasterEvt())
                        ||(f.HasRestrictionByPeriodeCreation())
                        || (f.HasRestrictionByPeriodeEcheance()))
                    {
                        // A header is added once, and only when it matches every criterion
                        // that is set.
                        foreach (var entete in this)
                        {
                            if (f.HasRestrictionByIdEntete())
                            {
                                if (!(entete.Id == f.IdEntete))
                                {
                                    continue;
                                }
                            }
                            if (f.HasRestrictionByIdClientFacturer())
                            {
                                if (!(entete.IdClientFacturer == f.IdClientFacturer))
                                {
                                    continue;
                                }
                            }
                            if (f.HasRestrictionByIdAgenceVendeur())
                            {
                                if (!(entete.IdAgenceVendeur == f.IdAgenceVendeur))
                                {
                                    continue;
                                }
                            }
                            if (f.HasRestrictionByIdMasterEvt())
                            {
                                if (!(entete.IdMasterEvt == f.IdMasterEvt))
                                {
                                    continue;
                                }
                            }
                            if (f.HasRestrictionByNumFacture())
                            {
                                // String == compares ordinally and is case-sensitive, so "f12"
                                // does not match "F12".
                                if (!(entete.NumFacture == f.NumFacture))
                                {
                                    continue;
                                }
                            }
                            if (f.HasRestrictionByStatut())
                            {
                                if (!(entete.Statut == f.Statut))
                                {
                                    continue;
                                }
                            }
                            if (f.HasRestrictionByPeriodeCreation())
                            {
                                // Both bounds are inclusive and compare the full DateTime
                                // including its time of day; e.g. with DateFinPeriode at midnight,
                                // a header created at noon on that same day falls outside.
                                if (!((entete.DateCreation >= f.DateDebutPeriode) && (entete.DateCreation <= f.DateFinPeriode)))
                                {
                                    continue;
                                }
                            }
                            // This check is true only when the period and DateEcheance are both
                            // set, and then the creation check above is true as well. So the
                            // header's creation date and due date must both lie in the period. The
                            // value of DateEcheance itself is never compared.
                            if (f.HasRestrictionByPeriodeEcheance())
                            {
                                if (!((entete.DateEcheance >= f.DateDebutPeriode) && (entete.DateEcheance <= f.DateFinPeriode)))
                                {
                                    continue;
                                }
                            }
                            retour.Add(entete);
                        }
                    }
                    else
                    {
                        return this;
                    }
                }
                catch (Exception)
                {
                }
#pragma warning restore CC0021 // Use nameof
            }
            return retour;
        }
        #endregion
    }
}
