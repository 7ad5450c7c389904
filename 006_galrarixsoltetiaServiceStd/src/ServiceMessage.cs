/*
 * Offers message storage and queries through IServiceMessage by forwarding each call, arguments
 * untouched, to the static MessageData class and returning its result directly, so filtering,
 * ordering and error handling all happen there.
 */
using System;
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.Data;

namespace galrarix.soltetia.ServiceStd
{
    public class ServiceMessage : IServiceMessage
    {
        #region IServiceMessage Membres

        int IServiceMessage.InsertMessage(Message _Message)
        {
            return MessageData.Insert(_Message);
        }

        int IServiceMessage.UpdateMessage(Message _Message)
        {
            return MessageData.Update(_Message);
        }

        int IServiceMessage.DeleteMessage(Message _Message)
        {
            return MessageData.Delete(_Message);
        }

        MessageList IServiceMessage.GetMessageList()
        {
            return MessageData.GetMessageList();
        }

        Message IServiceMessage.GetMessageById(int _IdMessage)
        {
            return MessageData.GetMessageById(_IdMessage);
        }


        MessageList IServiceMessage.GetMessagesByStatutAffichage(bool _statutAffichage)
        {
            return MessageData.GetMessagesByStatutAffichage(_statutAffichage);
        }

        /// <summary>
        /// The type id is an Int16, unlike the int message id, and is handed over without any range
        /// check.
        /// </summary>
        MessageList IServiceMessage.GetMessagesByTypeMessage(Int16 _IdTypeMessage)
        {
            return MessageData.GetMessagesByTypeMessage(_IdTypeMessage);
        }


        /// <summary>
        /// Both dates pass through as given; whether the range is inclusive, and what happens when
        /// _dateDebut is after _dateFin, is up to MessageData.
        /// </summary>
        MessageList IServiceMessage.GetMessagesByPeriodeAffichage(DateTime _dateDebut, DateTime _dateFin)
        {
            return MessageData.GetMessagesByPeriodeAffichage(_dateDebut, _dateFin);
        }
        /// <summary>
        /// Combines the display-status filter with the date range in a single data call instead of
        /// intersecting the two lists above.
        /// </summary>
        MessageList IServiceMessage.GetMessagesByStatutAndPeriodeAffichage(bool _statutAffichage, DateTime _dateDebut, DateTime _dateFin)
        {
            return MessageData.GetMessagesByStatutAndPeriodeAffichage(_statutAffichage,_dateDebut, _dateFin);
        }

        int IServiceMessage.GetMaxId()
        {
            return MessageData.GetMaxId();
        }
        #endregion
    }
}
