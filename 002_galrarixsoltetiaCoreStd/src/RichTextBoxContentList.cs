/*
 * A list of RichTextBoxContent with a lookup by Id.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class RichTextBoxContentList : List<RichTextBoxContent>
    {
        public RichTextBoxContentList() : base() { }
        public RichTextBoxContentList(IEnumerable<RichTextBoxContent> collection) : base(collection) { }
        /// <summary>
        /// Returns the first entry whose Id equals id, or null when none matches.
        /// </summary>
        public RichTextBoxContent GetById(int id)
        {
            return this.Find(it => it.Id == id);
        }

    }

}
