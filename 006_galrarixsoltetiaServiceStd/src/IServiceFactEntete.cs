/*
 * Declares operations for FactEntete records keyed by an int numFacture. A single header can be
 * fetched either by that number or by a FactEnteteFiltre, which returns one record rather than a
 * list.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceFactEntete
    {
        int InsertFactEnTete(FactEntete _FactEnTete);
        int UpdateFactEnTete(FactEntete _FactEnTete);
        int DeleteFactEnTete(FactEntete _FactEnTete);
        FactEnteteList GetFactEnTeteList();
        FactEntete GetFactEnTeteByNumFacture(int _numFacture);
        FactEntete GetFactEnTeteByFiltre(FactEnteteFiltre _f);
        int GetMaxId();
    }
}
