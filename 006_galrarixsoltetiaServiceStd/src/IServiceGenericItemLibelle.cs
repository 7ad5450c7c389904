/*
 * Declares insert, update and delete for GenericItemLibelle records and one lookup by a short
 * config id; no list or maximum-id member is declared.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceGenericItemLibelle
    {
        int InsertGenericItemLibelle(GenericItemLibelle _loc);
        int UpdateGenericItemLibelle(GenericItemLibelle _loc);
        int DeleteGenericItemLibelle(GenericItemLibelle _loc);
        GenericItemLibelle GetGenericItemLibelleByIdConfig(short _idConfig);
    }
}
