/*
 * Implements IServicePersonne over three static data classes: PersonneData for persons,
 * PersonneTypeData for their types and PersonneFonctionData for their functions. The three groups
 * follow the same pattern of insert, update, delete, full list, single lookup and max id, and each
 * member forwards its argument in one call. Person ids are int, while type and function ids and
 * their max ids are short.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.Data;

namespace galrarix.soltetia.ServiceStd
{
    public class ServicePersonne : IServicePersonne
    {
        #region IServicePersonne Membres

        int IServicePersonne.InsertPersonne(Personne _Personne)
        {
            return galrarix.soltetia.Data.PersonneData.Insert(_Personne);
        }

        PersonneList IServicePersonne.GetPersonneList()
        {
            return galrarix.soltetia.Data.PersonneData.GetPersonneList();
        }

        /// <summary>
        /// Persons are fetched by item id, not by a separate person id.
        /// </summary>
        Personne IServicePersonne.GetPersonneByIdItem(int _idItem)
        {
            return galrarix.soltetia.Data.PersonneData.GetPersonneByIdItem(_idItem);
        }

        int IServicePersonne.UpdatePersonne(Personne _Personne)
        {
            return galrarix.soltetia.Data.PersonneData.Update(_Personne);
        }

        int IServicePersonne.DeletePersonne(Personne _Personne)
        {
            return galrarix.soltetia.Data.PersonneData.Delete(_Personne);
        }
        int IServicePersonne.GetMaxId()
        {
            return galrarix.soltetia.Data.PersonneData.GetMaxId();
        }

        int IServicePersonne.InsertPersonneType(PersonneType _type)
        {
            return galrarix.soltetia.Data.PersonneTypeData.Insert(_type);
        }

        int IServicePersonne.UpdatePersonneType(PersonneType _type)
        {
            return galrarix.soltetia.Data.PersonneTypeData.Update(_type);
        }

        int IServicePersonne.DeletePersonneType(PersonneType _type)
        {
            return galrarix.soltetia.Data.PersonneTypeData.Delete(_type);
        }

        PersonneTypeList IServicePersonne.GetPersonneTypeList()
        {
            return galrarix.soltetia.Data.PersonneTypeData.GetPersonneTypeList();
        }

        /// <summary>
        /// The interface name says ById, while the data method is GetPersonneTypeByIdType; the
        /// short id passes through unchanged.
        /// </summary>
        PersonneType IServicePersonne.GetPersonneTypeById(short _id)
        {
            return galrarix.soltetia.Data.PersonneTypeData.GetPersonneTypeByIdType(_id);
        }

        /// <summary>
        /// Returns short, to match the short id taken by GetPersonneTypeById, while the person max
        /// id above is int.
        /// </summary>
        short IServicePersonne.GetMaxIdType()
        {
            return galrarix.soltetia.Data.PersonneTypeData.GetMaxId();
        }

        int IServicePersonne.InsertPersonneFonction(PersonneFonction _Fonction)
        {
            return galrarix.soltetia.Data.PersonneFonctionData.Insert(_Fonction);
        }

        int IServicePersonne.UpdatePersonneFonction(PersonneFonction _Fonction)
        {
            return galrarix.soltetia.Data.PersonneFonctionData.Update(_Fonction);
        }

        int IServicePersonne.DeletePersonneFonction(PersonneFonction _Fonction)
        {
            return galrarix.soltetia.Data.PersonneFonctionData.Delete(_Fonction);
        }

        PersonneFonctionList IServicePersonne.GetPersonneFonctionList()
        {
            return galrarix.soltetia.Data.PersonneFonctionData.GetPersonneFonctionList();
        }

        /// <summary>
        /// This maps to GetPersonneFonctionByIdFonction in the data layer, with the short id
        /// unchanged.
        /// </summary>
        PersonneFonction IServicePersonne.GetPersonneFonctionById(short _id)
        {
            return galrarix.soltetia.Data.PersonneFonctionData.GetPersonneFonctionByIdFonction(_id);
        }

        short IServicePersonne.GetMaxIdFonction()
        {
            // This returns short like GetMaxIdType, and each of the three groups reads its max id
            // from its own data class.
            return galrarix.soltetia.Data.PersonneFonctionData.GetMaxId();
        }

        #endregion
    }
}
