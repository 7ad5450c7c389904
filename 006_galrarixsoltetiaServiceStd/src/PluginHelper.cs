/*
 * Finds plugins under a per-user local folder and reads each one's XML configuration.
 * GetListPlugin lists the subfolders of the plugins folder that contain a Config.xml.
 * GetListAndConfigPluginValide then hands each folder to GetPluginConfig, which parses the file
 * into a PluginConfig and keeps it only when its Name is not empty. The only shared state is the
 * static folder paths, computed once when the type is first used. Nothing is cached, so each call
 * rescans the disk.
 */
using galrarix.soltetia.CoreStd;
using System;
using System.Collections.Generic;
using System.IO;
using System.Xml;

namespace galrarix.soltetia.ServiceStd
{
    /// <summary>
    /// Fournit des outils permettant de gérer les plugins
    /// </summary>
    public class PluginHelper
    {


        public PluginHelper()
        {

        }


        #region Gestion des plugins


        /// <summary>
        /// COnfiguration des dossier
        /// </summary>
        private static string m_NomDossierRacine = "LocaPlanning_v5";
        private static string localAppData = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData);
        /// <summary>
        /// Built from the local application data folder, m_NomDossierRacine and a Plugins
        /// subfolder, joined with a hard-coded backslash; every lookup below starts from this path.
        /// </summary>
        private static string pluginsDirectory = Path.Combine(localAppData, m_NomDossierRacine + "\\Plugins");
        /// <summary>
        /// répertoire de localisation des plugins (en local)
        /// </summary>
        public string PluginsDirectoryPath
        {
            get { return pluginsDirectory; }
        }



        /// <summary>
        /// retourne la liste des plugins présents dans le répertoire local des plugins
        /// </summary>
        public List<PluginConfig> GetListPlugin()
        {
            List<string> lst = new List<string>();
            List<PluginConfig> lstConfig = null;
            // The plugins folder must exist, since Directory.GetDirectories throws otherwise and
            // nothing here catches it.
            foreach (var item in Directory.GetDirectories(pluginsDirectory))
            {
                // GetDirectories returns full paths, and Path.Combine returns its second argument
                // unchanged when that argument is rooted, so the inner combine yields item itself.
                if (File.Exists(Path.Combine(Path.Combine( pluginsDirectory,  item), "Config.xml")))
                {
                    lst.Add(item);
                }
            }


            // If no folder has a Config.xml, lstConfig stays null and null is returned; if folders
            // qualify but none of their configs can be read, an empty list is returned.
            lstConfig = GetListAndConfigPluginValide( lst,  lstConfig);

            return lstConfig;
        }

        private List<PluginConfig> GetListAndConfigPluginValide(List<string> _lst,List<PluginConfig> _lstPlugin)
        {
            //recherche dans la liste des plugin trouvé la présence du fichier de configuration
            //et renvoi la liste des plugins correctement configuré
            if (_lst.Count > 0)
            {
                _lstPlugin = new List<PluginConfig>();
                foreach (var item in _lst)
                {
                    PluginConfig pc = GetPluginConfig(item);
                    if (pc != null)
                    {
                        _lstPlugin.Add(pc);
                    }
                    pc = null;
                }
            }

            return _lstPlugin;
        }

        /// <summary>
        /// renvoie la configuration xml du plugin passé en paramétre
        /// </summary>
        /// <param name="pluginName">nom du plugin recherché</param>
        public PluginConfig GetPluginConfig(string pluginName)
        {

            try

            {
                String dircourant = Path.Combine(pluginsDirectory, pluginName);
                String fichierxmlCourant = Path.Combine(dircourant, "Config.xml");

                PluginConfig pc;
                if (Directory.Exists(dircourant) && File.Exists(fichierxmlCourant))
                {
                    pc = new PluginConfig();
                    XmlTextReader reader = new XmlTextReader(fichierxmlCourant);
                    // With no resolver set, external DTDs and entities referenced by the file are
                    // not fetched.
                    reader.XmlResolver = null;
                    while (reader.Read())
                    {
                        if (reader.NodeType == XmlNodeType.Element)
                        {
                            // Elements are matched by name at any depth, and a later element with
                            // the same name overwrites the value read earlier.
                            if (reader.Name == "Name")
                            {
                                pc.Name = reader.ReadString();
                            }
                            else if (reader.Name == "MenuTexte")
                            {
                                pc.MenuTexte = reader.ReadString();
                            }
                            else if (reader.Name == "Version")
                            {
                                pc.Version = reader.ReadString();
                            }
                            else if (reader.Name == "Description")
                            {
                                pc.Description = reader.ReadString();
                            }
                        }
                    }
                    reader.Close();

                    //sortie si aucun nom
                    if (pc.Name != "")
                    {
                        return pc;
                    }
                }
                return null;
            }

            catch (Exception)
            {
                // Any failure, such as malformed XML or an unreadable file, makes this plugin
                // count as absent rather than stopping the scan of the other folders.
                return null;
            }

        }
        #endregion




    }
}
