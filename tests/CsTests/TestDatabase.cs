using System;
using System.IO;
using galrarix.soltetia.Data;
using MySql.Data.MySqlClient;

namespace galrarix.soltetia.Tests
{
    /// <summary>
    /// A fresh test database on the local MariaDB (root over the unix socket) with the shipped
    /// schema, and the user's settings file pointed at it through the program's own InstallerData.
    /// </summary>
    public class TestDatabase
    {
        public const string Base = "galrarix_cstests";
        public const string Light = "server=127.0.0.1;user id=galcstest;password=galcstest;port=3306;SslMode=none;";
        public const string Complete = Light + "database=" + Base + ";";

        public TestDatabase()
        {
            string schema = File.ReadAllText(Path.Combine(AppContext.BaseDirectory, "..", "..", "..", "..", "..",
                "001_galrarixsoltetiaUI", "src", "Sql", "SQLInstaller100.sql"));
            using (var root = new MySqlConnection("Server=/run/mysqld/mysqld.sock;Protocol=unix;Uid=root;SslMode=none;"))
            {
                root.Open();
                // parametrage_installer comes, as in InstallerData, before the installer scripts.
                new MySqlScript(root, "DROP DATABASE IF EXISTS " + Base + "; CREATE DATABASE " + Base + " CHARACTER SET utf8mb4;" +
                    "CREATE OR REPLACE USER 'galcstest'@'localhost' IDENTIFIED BY 'galcstest'; GRANT ALL ON " + Base + ".* TO 'galcstest'@'localhost';" +
                    "USE " + Base + "; CREATE TABLE `parametrage_installer` (`ID_PARAM` int(10) NOT NULL, `VERSION_SQL` varchar(50) NOT NULL," +
                    " PRIMARY KEY (`ID_PARAM`)); INSERT INTO `parametrage_installer` VALUES (1, '99');").Execute();
                new MySqlScript(root, schema).Execute();
            }

            // LocalApplicationData comes from XDG_DATA_HOME under Mono: a folder of the tests' own.
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(Path.GetTempPath(), "galrarix-cstests"));
            string dossier = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "LocaPlanning_v5");
            Directory.CreateDirectory(dossier);
            File.WriteAllText(Path.Combine(dossier, "LocaPlanning.User.Config.xml"), "<?xml version=\"1.0\" encoding=\"utf-8\"?><configuration><userSettings>" +
                "<IsFonctionnementNetwork>0</IsFonctionnementNetwork><MysqlConnectionStringComplete /></userSettings></configuration>");
            InstallerData.UpdateFonctionnementNetwork(1);
            InstallerData.UpdateConnectionStringComplete(Light, Base);
        }

        /// <summary>Runs one statement with @p0, @p1… and gives the id it inserted.</summary>
        public int Exec(string sql, params object[] values)
        {
            using (var conn = new MySqlConnection(Complete))
            {
                conn.Open();
                var cmd = new MySqlCommand(sql, conn);
                for (int i = 0; i < values.Length; i++)
                {
                    cmd.Parameters.AddWithValue("@p" + i, values[i]);
                }
                cmd.ExecuteNonQuery();
                return (int)cmd.LastInsertedId;
            }
        }
    }
}
