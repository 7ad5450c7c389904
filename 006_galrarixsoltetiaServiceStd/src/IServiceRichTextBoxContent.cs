/*
 * Declares insert, update and delete for RichTextBoxContent records, plus a read of all records, a
 * lookup by id and GetMaxId.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceRichTextBoxContent
    {
        int InsertRichTextBoxContent(RichTextBoxContent _RichTextBoxContent);
        int UpdateRichTextBoxContent(RichTextBoxContent _RichTextBoxContent);
        int DeleteRichTextBoxContent(RichTextBoxContent _RichTextBoxContent);

        RichTextBoxContentList GetRichTextBoxContentList();

        RichTextBoxContent GetRichTextBoxContentById(int _idRichTextBoxContent);
        int GetMaxId();
    }
}
