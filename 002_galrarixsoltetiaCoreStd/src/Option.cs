/*
 * Holds colour sets and looks them up by Id. JeuCouleur is a plain record with an Id and eight
 * numbered slots, each made of a CouleurN string, a LibelleCouleurN string and a
 * PrendreCoulNDansStatistic flag. JeuCouleurList is a List of these records with three Id lookups:
 * one returns the first match, and two return every match.
 */
using System;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class JeuCouleur
    {
        /// <summary>
        /// Id is the only key the list lookups compare against, and nothing here keeps it unique
        /// across entries.
        /// </summary>
        public int Id { get; set; }
        public string Couleur1 { get; set; }
        public string LibelleCouleur1 { get; set; }
        public bool PrendreCoul1DansStatistic { get; set; }
        public string Couleur2 { get; set; }
        public string LibelleCouleur2 { get; set; }
        public bool PrendreCoul2DansStatistic { get; set; }
        public string Couleur3 { get; set; }
        public string LibelleCouleur3 { get; set; }
        public bool PrendreCoul3DansStatistic { get; set; }
        public string Couleur4 { get; set; }
        public string LibelleCouleur4 { get; set; }
        public bool PrendreCoul4DansStatistic { get; set; }
        public string Couleur5 { get; set; }
        public string LibelleCouleur5 { get; set; }
        public bool PrendreCoul5DansStatistic { get; set; }
        public string Couleur6 { get; set; }
        public string LibelleCouleur6 { get; set; }
        public bool PrendreCoul6DansStatistic { get; set; }
        public string Couleur7 { get; set; }
        public string LibelleCouleur7 { get; set; }
        public bool PrendreCoul7DansStatistic { get; set; }
        public string Couleur8 { get; set; }
        public string LibelleCouleur8 { get; set; }
        public bool PrendreCoul8DansStatistic { get; set; }
    }

    public class JeuCouleurList: List<JeuCouleur>
    {
        public JeuCouleurList()
        {
        }

        public JeuCouleurList(IEnumerable<JeuCouleur> collection)
            : base(collection)
        {
        }

        /// <summary>
        /// List.Find scans in order and returns the first entry whose Id equals id, or null when
        /// none does. With two entries sharing Id 4, only the earlier one is returned.
        /// </summary>
        public JeuCouleur GetByIdKey(Int32 id)
        {
            return this.Find(it => it.Id == id);
        }

        /// <summary>
        /// Builds a new list of every entry with the given Id, in list order. With no match it
        /// returns an empty list, never null. The result is the same as GetJeuCouleurById's.
        /// </summary>
        public List<JeuCouleur> GetAccessoiresByIdItem(Int32 id)
        {
           
            List<JeuCouleur> lstOptions = new List<JeuCouleur>();
            foreach (var item in this)
            {
                if (item.Id == id)
                {
                    lstOptions.Add(item);
                }
            }
            return lstOptions;
        }

        public List<JeuCouleur> GetJeuCouleurById(Int32 id)
        {
            List<JeuCouleur> lstOptions = new List<JeuCouleur>();
            foreach (var item in this)
            {
                if (item.Id == id)
                {
                    lstOptions.Add(item);
                }
            }
            return lstOptions;
        }
    }
}
