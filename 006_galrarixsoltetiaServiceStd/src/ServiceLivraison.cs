/*
 * Passes IserviceLivraison calls straight to the static LivraisonData class and returns its
 * results unchanged. No state is held and no input is checked here.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.Data;
using System;

namespace galrarix.soltetia.ServiceStd
{
    public class ServiceLivraison: IserviceLivraison
    {
        int IserviceLivraison.InsertLivraison(Livraison _Livraison)
        {
            return LivraisonData.Insert(_Livraison);
        }

        LivraisonList IserviceLivraison.GetLivraisonList()
        {
            return LivraisonData.GetLivraisonList();
        }

        int IserviceLivraison.UpdateLivraison(Livraison _Livraison)
        {
            return LivraisonData.Update(_Livraison);
        }

        int IserviceLivraison.DeleteLivraison(Livraison _Livraison)
        {
            return LivraisonData.Delete(_Livraison);
        }

        /// <summary>
        /// The lookup is keyed by an event id rather than a Livraison id.
        /// </summary>
        Livraison IserviceLivraison.GetLivraisonByIdEvt(int _idEvt)
        {
            return LivraisonData.GetLivraisonByIdEvt(_idEvt);
        }

        /// <summary>
        /// Both range bounds go through as given. LivraisonData decides whether they are inclusive
        /// and what happens when the start comes after the end.
        /// </summary>
        LivraisonList IserviceLivraison.GetLivraisonListByPlageDate(DateTime _dateDebut, DateTime _dateFin)
        {
            return LivraisonData.GetLivraisonListByPlageDate(_dateDebut, _dateFin);
        }
        int IserviceLivraison.GetMaxId()
        {
            return LivraisonData.GetMaxId();
        }
    }
}
