/*
 * Declares delivery operations keyed by event id, with a full list, GetMaxId and a date-range
 * query; none of them takes a connection string.
 */
using galrarix.soltetia.CoreStd;
using System;

namespace galrarix.soltetia.ServiceStd
{
    public interface IserviceLivraison
    {
        int InsertLivraison(Livraison _Livraison);
        int UpdateLivraison(Livraison _Livraison);
        int DeleteLivraison(Livraison _Livraison);
        LivraisonList GetLivraisonList();
        Livraison GetLivraisonByIdEvt(int _idEvt);
        LivraisonList GetLivraisonListByPlageDate(DateTime _dateDebut, DateTime _dateFin);
        int GetMaxId();
    }
}
