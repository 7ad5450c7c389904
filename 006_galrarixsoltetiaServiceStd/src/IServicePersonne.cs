/*
 * Declares three groups of operations: Personne, PersonneType and PersonneFonction. Each group has
 * insert, update and delete, a list read, a lookup by id and a max-id read.
 */
using System;
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServicePersonne
    {
        int InsertPersonne(Personne _loc);
        int UpdatePersonne(Personne _loc);
        int DeletePersonne(Personne _loc);

        PersonneList GetPersonneList();

        /// <summary>
        /// A Personne is looked up by item id.
        /// </summary>
        Personne GetPersonneByIdItem(int _idItem);

        int GetMaxId();

        int InsertPersonneType(PersonneType _type);
        int UpdatePersonneType(PersonneType _type);
        int DeletePersonneType(PersonneType _type);

        /// <summary>
        /// Type and fonction ids are Int16, both as lookup keys and as max-id results, so they
        /// range up to 32767.
        /// </summary>
        PersonneType GetPersonneTypeById(Int16 _id);
        PersonneTypeList GetPersonneTypeList();

        Int16 GetMaxIdType();

        int InsertPersonneFonction(PersonneFonction _Fonction);
        int UpdatePersonneFonction(PersonneFonction _Fonction);
        int DeletePersonneFonction(PersonneFonction _Fonction);

        PersonneFonction GetPersonneFonctionById(Int16 _id);

        PersonneFonctionList GetPersonneFonctionList();
        Int16 GetMaxIdFonction();
    }
}
