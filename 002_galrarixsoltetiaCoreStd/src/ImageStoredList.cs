/*
 * Typed list of stored images adding a lookup by image id.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class ImageStoredList : List<ImageStored>
    {
        #region constructeur

        public ImageStoredList()
            : base()
        {


        }

        public ImageStoredList(IEnumerable<ImageStored> collection)
            : base(collection)
        {

        }


        #endregion

        #region mes méthodes

        public ImageStored GetByIdAccessoire(int id)
        {
            // Matches on IdImage and returns the first hit, or null when no element has that id.
            return Find(it => it.IdImage == id);
        }


        #endregion
    }
}
