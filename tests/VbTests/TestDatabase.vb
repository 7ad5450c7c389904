Imports System.IO
Imports MySql.Data.MySqlClient

' Every test class shares the one settings file and database: they run one after another.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drops the test database and makes the test user on the local MariaDB (as root over the unix socket), points the user's
''' settings file at the test database through the program's own InstallerData code, then creates
''' the database and loads the shipped schema the way the program's first install does.
''' </summary>
Public Class TestDatabase
    Public Shared ReadOnly Base As String = If(Environment.GetEnvironmentVariable("GALRARIX_TEST_DB"), "galrarix_vbtests")
    Public Const Light As String = "server=127.0.0.1;user id=galtest;password=galtest;port=3306;SslMode=none;"
    Public ReadOnly SettingsFile As String

    Public Sub New()
        Using root As New MySqlConnection("Server=/run/mysqld/mysqld.sock;Protocol=unix;Uid=root;SslMode=none;")
            root.Open()
            Call New MySqlCommand("DROP DATABASE IF EXISTS `" & Base & "`; CREATE USER IF NOT EXISTS 'galtest'@'localhost' IDENTIFIED BY 'galtest'; GRANT ALL ON `" & Base & "`.* TO 'galtest'@'localhost';", root).ExecuteNonQuery()
        End Using

        ' The settings live under LocalApplicationData, which Mono takes from XDG_DATA_HOME: a
        ' folder of the test's own keeps the real user's file untouched.
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(Path.GetTempPath(), Base))
        Dim dossier As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "LocaPlanning_v5")
        Directory.CreateDirectory(dossier)
        SettingsFile = dossier & "\LocaPlanning.User.Config.xml"
        File.WriteAllText(SettingsFile, "<?xml version=""1.0"" encoding=""utf-8""?><configuration><userSettings>" &
            "<IsFonctionnementNetwork>0</IsFonctionnementNetwork><MysqlConnectionStringComplete /></userSettings></configuration>")
        InstallerData.UpdateFonctionnementNetwork(1)
        InstallerData.UpdateConnectionStringComplete(Light, Base)

        InstallerData.ExectuteSimpleSQL(InstallerData.GetRequeteSqlCreateBdd(Base), Light)
        InstallerData.ExectuteSimpleSQL(File.ReadAllText(Path.Combine(AppContext.BaseDirectory, "..", "..", "..", "..", "..", "001_galrarixsoltetiaUI", "src", "Sql", "SQLInstaller100.sql")))
    End Sub
End Class
