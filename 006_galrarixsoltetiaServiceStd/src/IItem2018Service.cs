/*
 * Declares insert, update, delete and lookup calls for Item2018 records; the list call takes a
 * short sorting mode whose values the implementation interprets.
 */
namespace galrarix.soltetia.ServiceStd
{
    public interface IItem2018Service
    {
        #region Methodes Primaires

        int InsertItem2018(CoreStd.Item2018 _obj);
        int UpdateItem2018(CoreStd.Item2018 _obj);
        int DeleteItem2018(CoreStd.Item2018 _obj);
        CoreStd.Item2018List GetItem2018List(short _modeClassementItem);
        CoreStd.Item2018 GetItem2018ByIdItem(int _Id);

        #endregion 

    }

}
