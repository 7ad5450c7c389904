/*
 * Declares insert, update and delete for ModeleOptionsPrinting records, plus a list read, lookups
 * by id or by libelle, and GetMaxId.
 */
using System;
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServicePrinting
    {
        /// <summary>
        /// Insert returns Int16, while update and delete return int.
        /// </summary>
        Int16 InsertModeleOptionsPrinting(ModeleOptionsPrinting _options);
        int UpdateModeleOptionsPrinting(ModeleOptionsPrinting _options);
        int DeleteModeleOptionsPrinting(ModeleOptionsPrinting _options);

        ModeleOptionsPrintingList GetModeleOptionsPrintingList();

        ModeleOptionsPrinting GetModeleOptionsPrintingById(int _id);
        ModeleOptionsPrinting GetModeleOptionsPrintingByLibelle(string _libelle);

        int GetMaxId();
    }
}
