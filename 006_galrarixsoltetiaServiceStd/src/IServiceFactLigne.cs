/*
 * Declares operations for FactLigne records, which can be listed all together or by an int
 * numFacture, and fetched singly by numLigne.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceFactLigne
    {
        int InsertFactLigne(FactLigne _FactLigne);
        int UpdateFactLigne(FactLigne _FactLigne);
        int DeleteFactLigne(FactLigne _FactLigne);
        FactLigneList GetFactLigneList();
        FactLigneList GetFactLigneListByNumFacture(int _numFacture);
        FactLigne GetFactLigneByNumLigne(int _numLigne);
        int GetMaxId();
    }
}
