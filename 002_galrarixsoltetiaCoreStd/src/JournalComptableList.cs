/*
 * Collection of accounting journals, searchable by numeric id or by journal code.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class JournalComptableList : List<JournalComptable>
    {
        #region constructeurs

        public JournalComptableList() : base() { }
        public JournalComptableList(IEnumerable<JournalComptable> collection) : base(collection) { }
        #endregion

        /// <summary>
        /// The int argument is compared with the short Id, so values outside the short range find
        /// nothing and null is returned.
        /// </summary>
        public JournalComptable GetById(int id)
        {
            return Find(delegate(JournalComptable it)
            {
                return it.Id == id;
            });
        }

        /// <summary>
        /// GetByCodeJournal
        /// </summary>
        /// <param name="code"></param>
        /// <returns></returns>
        public JournalComptable GetByCodeJournal(string code)
        {
            if (this.Count > 0)
            {
                foreach (JournalComptable journal in this)
                {
                    // A null code matches a journal whose CodeJournal is null.
                    if (journal.CodeJournal == code)
                        return journal;
                }
            }
            return null;
        }
    }
}
