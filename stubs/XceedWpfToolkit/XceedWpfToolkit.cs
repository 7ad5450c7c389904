// Stand-in for Xceed.Wpf.Toolkit (Extended WPF Toolkit), for the compile only: the XAML namespace
// "http://schemas.xceed.com/wpf/xaml/toolkit" and the CLR namespace Xceed.Wpf.Toolkit that the
// code names. No part places a toolkit control, so it holds only the toolkit's rich text box.
using System.Windows.Markup;

[assembly: XmlnsDefinition("http://schemas.xceed.com/wpf/xaml/toolkit", "Xceed.Wpf.Toolkit")]
[assembly: XmlnsPrefix("http://schemas.xceed.com/wpf/xaml/toolkit", "xctk")]

namespace Xceed.Wpf.Toolkit
{
    /// <summary>The toolkit's rich text box: a WPF RichTextBox.</summary>
    public class RichTextBox : System.Windows.Controls.RichTextBox
    {
    }
}
