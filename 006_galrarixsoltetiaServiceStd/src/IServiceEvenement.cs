/*
 * Declares operations for Evenement records. They can be looked up by a short type id, by type
 * within a start and end DateTime, or by an EvenementFiltre with an optional connection string
 * that defaults to empty.
 */
using System;
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceEvenement
    {
        int InsertEvenement(Evenement _Evenement);
        int UpdateEvenement(Evenement _Evenement);
        int UpdateAgenceDepartRetourSuiteDeleteAgence(int _idAgenceSupprimer);
        int DeleteEvenement(Evenement _Evenement);
        EvenementList GetEvenementList();
        EvenementList GetEvenementListByIdTypeEvent(short _IdTypeEvenement);
        EvenementList GetEvenementListByTypeAndDate(short _IdTypeEvenement, DateTime _dateDebut, DateTime _dateFin);
        EvenementList GetEvenementListByFiltre(EvenementFiltre _f, string _connectionString = "");
        Evenement GetEvenementByIdEvt(int _IdEvenement);
        int GetMaxId();
    }

    
}
