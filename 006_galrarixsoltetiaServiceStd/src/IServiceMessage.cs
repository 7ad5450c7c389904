/*
 * Declares insert, update and delete for Message records, plus reads of all messages, one by id,
 * and lists filtered by type, display status, display period or status and period together.
 */
using System;
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceMessage
    {
        int InsertMessage(Message _Message);
        int UpdateMessage(Message _Message);
        int DeleteMessage(Message _Message);

        MessageList GetMessageList();

        Message GetMessageById(int _IdMessage);

        /// <summary>
        /// Message type ids are passed as short.
        /// </summary>
        MessageList GetMessagesByTypeMessage(short _IdTypeMessage);

        MessageList GetMessagesByStatutAffichage(Boolean _statutAffichage);
        MessageList GetMessagesByPeriodeAffichage(DateTime _dateDebut, DateTime _dateFin);
        /// <summary>
        /// Combines the status filter and the period filter in one call.
        /// </summary>
        MessageList GetMessagesByStatutAndPeriodeAffichage(Boolean _statutAffichage, DateTime _dateDebut, DateTime _dateFin);
        int GetMaxId();
    }
}
