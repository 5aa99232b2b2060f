/*
 * Shows a search dialog, takes the list item the user picked, and turns it into an HTML block
 * inserted into the post. CreateContent calls GetContent, which returns the form's item, or null
 * on cancel, or throws when the form closed without a result. CreateContent shows any error and
 * leaves newContent unchanged. FormatOutput reads subitems 0 to 3 as title, author, link and
 * image, HTML-encoding the text and filtering both URLs through EncodeUrl.
 */
using System;
using System.ComponentModel;
using System.Net;
using System.Text;
using System.Windows.Forms;
using WindowsLive.Writer.Api;

namespace BookLookupPlugin
{
    [WriterPluginAttribute("94260862-e361-4bbc-b53b-24166b481c4b", "Book Lookup Plugin", ImagePath="Images.book.png",HasEditableOptions = false,Description = "Insert book information from the Amazon Web Service into your blog post.",PublisherUrl="http://www.publisher.example/")]
    [InsertableContentSourceAttribute("Book Information")]
    public class BookLookupPlugin : ContentSource
    {
        public override DialogResult CreateContent(IWin32Window dialogOwner, ref string newContent)
        {
            try
            {
                ListViewItem result = GetContent();
                if (result != null)
                {
                    newContent = FormatOutput(result);
                }
                // OK is returned even when nothing was chosen, in which case newContent keeps its
                // incoming value.
                return DialogResult.OK;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                // After the warning the method still returns OK, with newContent untouched.
                return DialogResult.OK;
            }
        }
        private string FormatOutput(ListViewItem item)
        {
            StringBuilder rs = new StringBuilder();
            rs.Append("<p><table border='0'>");
            // The item needs at least four subitems: index 3 holds the image URL and index 2 the
            // link.
            rs.Append("<tr><td valign='top'><img src='" + EncodeUrl(item.SubItems[3].Text) + "' border='1'></td>");
            rs.Append("<td valign='top'><b>" + WebUtility.HtmlEncode(item.SubItems[0].Text) + "</b><br>");
            rs.Append("by " + WebUtility.HtmlEncode(item.SubItems[1].Text) + "<br><br>");
            rs.Append("<a href='" + EncodeUrl(item.SubItems[2].Text) + "'>Read more about this title...</a></td></tr>");
            rs.Append("</table></p>");
            return rs.ToString();
        }
        private static string EncodeUrl(string url)
        {
            Uri uri;
            // Only absolute http or https URLs pass; a relative path or "javascript:x" gives an
            // empty string and so an empty src or href.
            if (Uri.TryCreate(url, UriKind.Absolute, out uri)
                && (uri.Scheme == Uri.UriSchemeHttp || uri.Scheme == Uri.UriSchemeHttps))
            {
                return WebUtility.HtmlEncode(url);
            }
            return string.Empty;
        }
        private ListViewItem GetContent()
        {
            using (searchForm form = new searchForm())
            {
                // ShowDialog blocks until the form closes, and the form is disposed only after its
                // result is read.
                form.ShowDialog();

                if (form.ResultListViewItem != null)
                {
                    return form.ResultListViewItem;
                }
                else if (form.DialogResult != DialogResult.Cancel)
                {
                    // A missing result counts as an error unless the user cancelled.
                    throw new Exception("Unable to retrieve data.  Please try again later.");
                }

                return null;
            }
        }
    }
}
