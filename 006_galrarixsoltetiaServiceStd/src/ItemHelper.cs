/*
 * Looks up one classified ad and the stored images for a given item and registering user, by
 * filling a filter object and querying services that the constructor obtains from ServiceFactory.
 * Both lookups return null instead of throwing, whether an id is not positive, the query finds no
 * single match or the service call fails.
 */
using System;
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.ServiceStd;

namespace galrarix.soltetia.ServiceStd
{
    public class ItemHelper
    {
        #region attributs
        /// <summary>
        /// Both fields are set once in the constructor and then read by both public methods, so
        /// each ItemHelper keeps the references the factory returned for its whole life.
        /// </summary>
        private IServicePetiteAnnonce m_svcPetiteAnnonce = null;
        private IServiceImageStored m_svcImageStored = null;

        #endregion

        #region constructeur

        public ItemHelper()
        {
            this.m_svcPetiteAnnonce = ServiceFactory.CreateServicePetiteAnnonce();
            this.m_svcImageStored = ServiceFactory.CreateServiceImageStored();

        }

        #endregion

        #region méthodes publiques

        public PetiteAnnonce GetPetiteAnnonceItem(int _idItem , int _idUserRegister)
        {
            // Both ids must be greater than zero: with _idItem 7 and _idUserRegister 0, the method
            // returns null without querying.
            if (_idItem > 0 && _idUserRegister > 0)
            {
                try
                {
                    PetiteAnnonceFiltre filtre = new PetiteAnnonceFiltre();
                    filtre.IdItem = _idItem;
                    filtre.IdUserRegister = _idUserRegister;

                    PetiteAnnonceList l = m_svcPetiteAnnonce.GetPetiteAnnonceList(filtre);
                    // Exactly one match is required. An empty list, two or more ads, or a null
                    // list all give null, so a caller cannot tell these cases apart.
                    if (l != null && l.Count == 1)
                    {
                        return l[0];
                    }
                    else
                    {
                        return null;
                    }
                }
                catch (Exception ex)
                { return null; }
            }
            else
            { return null; }
        }

        public ImageStoredList GetListeImageItem(int _idItem, int _idUserRegister)
        {
            if (_idItem > 0 && _idUserRegister > 0)
            {
                try
                {
                    ImageStoredFiltre filtre = new ImageStoredFiltre();
                    filtre.IdItem = _idItem;
                    filtre.IdUserRegister = _idUserRegister;

                    // Unlike the ad lookup, there is no count check here: the list comes back
                    // exactly as the service returned it, so it may hold any number of images.
                    return m_svcImageStored.GetImageStoredList(filtre);
                }
                catch (Exception ex)
                { return null; }
            }
            else
            { return null; }
        }

        #endregion

    }
}
