/*
 * Passes colour-set operations (insert, list, fetch by id, update, delete, highest id) directly to
 * the static JeuCouleurData class and returns its results unchanged; the class keeps no state of
 * its own.
 */
using galrarix.soltetia.Data;
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public class ServiceJeuCouleur : IServiceJeuCouleur
    {
        #region IJeuCouleurService Members

        int IServiceJeuCouleur.InsertJeuCouleur(JeuCouleur _JeuCouleur)
        {
            return JeuCouleurData.Insert(_JeuCouleur);
        }

        JeuCouleurList IServiceJeuCouleur.GetJeuCouleurList()
        {
            return JeuCouleurData.GetJeuCouleurList();
        }

        JeuCouleur IServiceJeuCouleur.GetJeuCouleurByIdJeuCouleur(int _idJeuCouleur)
        {
            return JeuCouleurData.GetJeuCouleurByIdJeuCouleur(_idJeuCouleur);
        }
        int IServiceJeuCouleur.UpdateJeuCouleur(JeuCouleur _JeuCouleur)
        {
            return JeuCouleurData.Update(_JeuCouleur);
        }

        int IServiceJeuCouleur.DeleteJeuCouleur(JeuCouleur _JeuCouleur)
        {
            return JeuCouleurData.Delete(_JeuCouleur);
        }

        /// <summary>
        /// Returns the highest stored colour set id, as JeuCouleurData reports it.
        /// </summary>
        int IServiceJeuCouleur.GetMaxId()
        {
            return JeuCouleurData.GetMaxId();
        }

        #endregion
    }
}
