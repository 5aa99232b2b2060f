/*
 * Reads the current user's media player metadata from the registry and returns it as one HTML
 * paragraph for insertion into a post. CreateContent calls GetContent and always reports OK, so no
 * dialog is shown.
 */
using System.Windows.Forms;
using System.ComponentModel;
using System.Text;
using System.Net;
using WindowsLive.Writer.Api;
using Microsoft.Win32;

namespace RalviRio.Rss
{
    [WriterPlugin("030D77D8-3143-41dd-9147-D524DBDD601F"
     , "Windows Media Player Currently Playing"
     , ImagePath = "Images.WMPCurrentlyPlayingPlugin.png"
     , PublisherUrl = "http://publisher.example/"
     , Description = "Embed Windows Media Player Currently Playing Title in your blog posts")]
    [WindowsLive.Writer.Api.InsertableContentSource("WMP Currently Playing")]
    public class WMPCurrentlyPlayingPlugin : ContentSource
    {
        #region ContentSource Members

        public override DialogResult CreateContent(IWin32Window dialogOwner, ref string newContent)
        {
            // The result replaces whatever newContent held; it is an empty string when the
            // registry key is missing.
            newContent = GetContent();

            return DialogResult.OK;
        }

        #endregion

        private string GetContent() {
				RegistryKey WMPMetaData = Registry.CurrentUser.OpenSubKey(@"Software\Microsoft\MediaPlayer\CurrentMetadata", false);
            // A missing key yields empty content instead of an exception.
            if (WMPMetaData == null) return "";

				// The defaults apply only when the named value is absent from the key.
				string		 Title = WMPMetaData.GetValue("Title", "No Title") as string;
				string		 Album = WMPMetaData.GetValue("Album", "No Album") as string;
				string		 Author = WMPMetaData.GetValue("Author", "No Author") as string;
				string		 Duration = WMPMetaData.GetValue("durationString", "No Duration") as string;
				// The key can be closed here because every needed value has already been read into
				// a string.
				WMPMetaData.Close();
				StringBuilder	 NewContent = new StringBuilder();

				// Each value is HTML-encoded, so a title such as "Rock & Roll" becomes "Rock &amp;
				// Roll" and cannot break the markup.
				NewContent.AppendFormat("<p>&nbsp;</p><p class='media'>[ Currently Playing : {0} - {1} - {2} ({3}) ]</p>",
					WebUtility.HtmlEncode(Title), WebUtility.HtmlEncode(Author), WebUtility.HtmlEncode(Album), WebUtility.HtmlEncode(Duration));

            return NewContent.ToString();
        }

    }
}
