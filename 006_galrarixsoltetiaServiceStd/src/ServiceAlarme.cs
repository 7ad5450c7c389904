using galrarix.soltetia.CoreStd;
using galrarix.soltetia.Data;

namespace galrarix.soltetia.ServiceStd
{
    /// <summary>
    /// Classe serviceable Alarme
    /// </summary>
    public class ServiceAlarme : IserviceAlarme
    {
        /// <summary>
        /// Methode serviceable d'insertion d'une Alarme
        /// </summary>
        /// <param name="_Alarme"></param>
        /// <returns></returns>
        int IserviceAlarme.InsertAlarme(Alarme _Alarme)
        {
            // Returns whatever the data layer insert gives back; nothing is validated here.
            return AlarmeData.Insert(_Alarme);
        }

        /// <summary>
        /// Methode serviceable de récuperation de la liste des Alarmes
        /// </summary>
        /// <returns></returns>
        AlarmeList IserviceAlarme.GetAlarmeList()
        {
            return AlarmeData.GetAlarmeList();
        }

        /// <summary>
        /// Methode serviceable de mise à jour d'une Alarme
        /// </summary>
        /// <param name="_Alarme"></param>
        /// <returns></returns>
        int IserviceAlarme.UpdateAlarme(Alarme _Alarme)
        {
            return AlarmeData.Update(_Alarme);
        }

        /// <summary>
        /// Methode serviceable de suppression d'une Alarme grâce à son idEvt
        /// </summary>
        /// <param name="_idEvt"></param>
        /// <returns></returns>
        int IserviceAlarme.DeleteAlarmeByIdEvt(int _idEvt)
        {
            // Deletes by event Id, unlike DeleteAlarme, which takes the alarm object.
            return AlarmeData.DeleteByIdEvt(_idEvt);
        }

        /// <summary>
        /// Service de suppression d'une alarme
        /// </summary>
        /// <param name="_Alarme"></param>
        /// <returns></returns>
        int IserviceAlarme.DeleteAlarme(Alarme _Alarme)
        {
            return AlarmeData.Delete(_Alarme);
        }

        /// <summary>
        /// Methode serviceable de récuperation d'une Alarme grâce à son idEvt
        /// </summary>
        /// <param name="_idEvt"></param>
        /// <returns></returns>
        Alarme IserviceAlarme.GetAlarmeByIdEvt(int _idEvt)
        {
            // Looks up a single alarm from its event Id.
            return AlarmeData.GetAlarmeByIdEvt(_idEvt);
        }

        /// <summary>
        /// Methode serviceable de récuperation du prochain idEvt des Alarmes
        /// </summary>
        /// <returns></returns>
        int IserviceAlarme.GetMaxId()
        {
            // Nothing here reserves the number, so two callers can read the same value.
            return AlarmeData.GetMaxId();
        }
    }
}
