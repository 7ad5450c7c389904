/*
 * Exposes create, update, delete and read operations on Item2018 records through IItem2018Service,
 * each method forwarding its argument unchanged in one call to the static Item2018Data class and
 * returning that call's result.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.Data;

namespace galrarix.soltetia.ServiceStd
{
    public class Item2018Service : IItem2018Service
    {
        #region IItem2018Service Membres

        int IItem2018Service.InsertItem2018(Item2018 _obj)
        {
            return galrarix.soltetia.Data.Item2018Data.Insert(_obj);
        }

        int IItem2018Service.UpdateItem2018(Item2018 _obj)
        {
            return galrarix.soltetia.Data.Item2018Data.Update(_obj);
        }

        int IItem2018Service.DeleteItem2018(Item2018 _obj)
        {
            return galrarix.soltetia.Data.Item2018Data.Delete(_obj);
        }

        /// <summary>
        /// The short sort-mode value reaches Item2018Data untouched; this class gives it no meaning
        /// of its own.
        /// </summary>
        Item2018List IItem2018Service.GetItem2018List(short _modeClassementItem)
        {
            return galrarix.soltetia.Data.Item2018Data.GetItem2018List(_modeClassementItem);
        }

        Item2018 IItem2018Service.GetItem2018ByIdItem(int _id)
        {
            return galrarix.soltetia.Data.Item2018Data.GetItem2018ByIdItem(_id);
        }

        #endregion
    }
}
