/*
 * Holds LienItemAccessoireChantierEvent links and filters them down to those whose IdEvenement
 * appears in a given id list.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Newtonsoft.Json;

namespace galrarix.soltetia.CoreStd {
    public class LienItemAccessoireChantierEventList : List<LienItemAccessoireChantierEvent> {

        public LienItemAccessoireChantierEventList() : base() {
        }

        public LienItemAccessoireChantierEventList(IEnumerable<LienItemAccessoireChantierEvent> collection) : base(collection) {
        }

        public LienItemAccessoireChantierEventList GetByListIdEvt(List<int> _listIdEVt) {
            LienItemAccessoireChantierEventList final = new LienItemAccessoireChantierEventList();

            // A null or empty id list gives an empty result, not the whole list.
            if (_listIdEVt != null && _listIdEVt.Count > 0) {
                foreach (LienItemAccessoireChantierEvent _lien in this) {
                    // Each link is added at most once, even if its id appears twice in the input,
                    // and matches keep their original order.
                    if (_listIdEVt.Contains(_lien.IdEvenement))
                        final.Add(_lien);
                }
            }
            return final;
        }
    }
}
