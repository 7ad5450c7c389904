/*
 * Declares insert, update, delete, list, by-id and maximum-id operations for JeuCouleur records;
 * each write takes the whole JeuCouleur and returns an int.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceJeuCouleur
    {
        int InsertJeuCouleur(JeuCouleur _JeuCouleur);
        int UpdateJeuCouleur(JeuCouleur _JeuCouleur);
        int DeleteJeuCouleur(JeuCouleur _JeuCouleur);
        JeuCouleurList GetJeuCouleurList();
        JeuCouleur GetJeuCouleurByIdJeuCouleur(int _idJeuCouleur);
        int GetMaxId();
    }
}
