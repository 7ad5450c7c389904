/*
 * Contains no logic: each property stores the reference it is given, and all four start null until
 * set. Nothing here creates, opens or disposes the adapter, command or dataset, so their lifetime
 * stays with whoever sets them.
 */
using MySql.Data.MySqlClient;
using System.Data;

namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Holds the MySQL adapter, command, dataset and table name used together for one query.
    /// </summary>
    public class InfoConnection
    {
        private MySqlDataAdapter m_InfoMyDataAdapter;

        private MySqlCommand m_InfoMyCommand;

        private DataSet m_InfoMyDataset;
        /// <summary>
        /// A plain string, not checked here against the tables in InfoMyDataset.
        /// </summary>
        private string m_NomTable;

        public InfoConnection()
        {

        }

        public MySqlDataAdapter InfoMyDataAdapter {
            get { return m_InfoMyDataAdapter; }
            set { m_InfoMyDataAdapter = value; }
        }

        public MySqlCommand InfoMyCommand {
            get { return m_InfoMyCommand; }
            set { m_InfoMyCommand = value; }
        }

        public DataSet InfoMyDataset {
            get { return m_InfoMyDataset; }
            set { m_InfoMyDataset = value; }
        }

        public string NomTable {
            get { return m_NomTable; }
            set { m_NomTable = value; }
        }
    }

}
