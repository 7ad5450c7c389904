/*
 * Typed, serializable list of attached files whose only addition is a lookup by id.
 */
using System;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    [Serializable]
    public class FichierJointList : List<FichierJoint>
    {
        #region constructeur

        public FichierJointList()
            : base()
        {

        }

        public FichierJointList(IEnumerable<FichierJoint> collection)
            : base(collection)
        {

        }



        #endregion

        #region mes méthodes

        public FichierJoint GetById(int id)
        {
            // Returns the first element whose IdFichierJoint equals id, or null when none does.
            return Find(it => it.IdFichierJoint == id);
        }


        #endregion
    }
}
