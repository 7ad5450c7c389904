/*
 * Forwards create, read, update and delete calls for rich-text content to the static
 * RichTextBoxContentData methods, one data call per member, and returns whatever each call gives
 * back. Because the members are explicit interface implementations, they can be called only
 * through IServiceRichTextBoxContent.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public class ServiceRichTextBoxContent: IServiceRichTextBoxContent
    {
        #region Methodes Primaires
        int IServiceRichTextBoxContent.InsertRichTextBoxContent(RichTextBoxContent _RichTextBoxContent)
        {
            return Data.RichTextBoxContentData.Insert(_RichTextBoxContent);
        }

        RichTextBoxContentList IServiceRichTextBoxContent.GetRichTextBoxContentList()
        {
            return Data.RichTextBoxContentData.GetRichTextBoxContentList();
        }

        /// <summary>
        /// Returns exactly what the data layer gives for the id. This layer adds no handling of its
        /// own for an id that matches no record.
        /// </summary>
        RichTextBoxContent IServiceRichTextBoxContent.GetRichTextBoxContentById(int _idRichTextBoxContent)
        {
            return Data.RichTextBoxContentData.GetRichTextBoxContentById(_idRichTextBoxContent);
        }

        int IServiceRichTextBoxContent.UpdateRichTextBoxContent(RichTextBoxContent _RichTextBoxContent)
        {
            return Data.RichTextBoxContentData.Update(_RichTextBoxContent);
        }

        int IServiceRichTextBoxContent.DeleteRichTextBoxContent(RichTextBoxContent _RichTextBoxContent)
        {
            return Data.RichTextBoxContentData.Delete(_RichTextBoxContent);
        }

        /// <summary>
        /// The int from the data layer's GetMaxId is returned as is.
        /// </summary>
        int IServiceRichTextBoxContent.GetMaxId()
        {
            return Data.RichTextBoxContentData.GetMaxId();
        }
        #endregion

        #region Methodes Specifiques
        #endregion
    }
}
