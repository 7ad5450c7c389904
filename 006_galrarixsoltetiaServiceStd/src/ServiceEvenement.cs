/*
 * Serves callers of IServiceEvenement by passing each call, with its arguments unchanged, to the
 * static EvenementData class and returning that class's result as is. The class has no fields, so
 * it shares no state and needs no call order. Storage, filtering and error handling all happen in
 * EvenementData.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.Data;
using System;

namespace galrarix.soltetia.ServiceStd
{
    /// <summary>
    /// Every member is an explicit interface implementation, so it can be reached only through an
    /// IServiceEvenement reference and not through a ServiceEvenement variable.
    /// </summary>
    public class ServiceEvenement : IServiceEvenement
    {
        int IServiceEvenement.InsertEvenement(Evenement _Evenement)
        {
            return EvenementData.Insert(_Evenement);
        }

        EvenementList IServiceEvenement.GetEvenementList()
        {
            return EvenementData.GetEvenementList();
        }

        EvenementList IServiceEvenement.GetEvenementListByIdTypeEvent(short _IdTypeEvenement)
        {
            return EvenementData.GetEvenementListByIdTypeEvt(_IdTypeEvenement);
        }

        EvenementList IServiceEvenement.GetEvenementListByTypeAndDate(short _IdTypeEvenement, DateTime _dateDebut, DateTime _dateFin)
        {
            return EvenementData.GetEvenementListByTypeAndDates(_IdTypeEvenement, _dateDebut, _dateFin);
        }

        Evenement IServiceEvenement.GetEvenementByIdEvt(int _IdEvenement)
        {
            return EvenementData.GetEvenementById(_IdEvenement);
        }

        /// <summary>
        /// This is the only method here that takes a connection string, and it passes that string
        /// on untouched. The other methods leave the choice of database to EvenementData.
        /// </summary>
        EvenementList IServiceEvenement.GetEvenementListByFiltre(EvenementFiltre _f, string _connectionString)
        {
            return EvenementData.GetEvenementByFiltre(_f, _connectionString);
        }

        int IServiceEvenement.UpdateEvenement(Evenement _Evenement)
        {
            return EvenementData.Update(_Evenement);
        }

        /// <summary>
        /// The id is not checked here. It goes straight to EvenementData, and the int result comes
        /// back unchanged.
        /// </summary>
        int IServiceEvenement.UpdateAgenceDepartRetourSuiteDeleteAgence(int _idAgenceSupprimer)
        {
            return EvenementData.UpdateAgenceDepartRetourSuiteDeleteAgence(_idAgenceSupprimer);
        }

        int IServiceEvenement.DeleteEvenement(Evenement _Evenement)
        {
            return EvenementData.Delete(_Evenement);
        }

        int IServiceEvenement.GetMaxId()
        {
            return EvenementData.GetMaxId();
        } 

    }
}
