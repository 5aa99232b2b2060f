/*
 * Inserts the day's watchwords into a Writer post: fetches them as text from a web service and
 * caches them for each day and language in the plugin's stored options. Initialize wraps the
 * options store in WatchwordSettings, and every later read or write goes through it to that store.
 * EditOptions lets the user pick the language. CreateContent reuses today's cached text for that
 * language or downloads it, then returns it as the new content.
 */
using System;
using System.Text;
using System.Net;
using System.CodeDom.Compiler;
using System.Windows.Forms;
using System.IO;
using WindowsLive.Writer.Api;

namespace Watchwords
{
	[WriterPlugin("3473682A-572F-4730-ACB6-CAE3329E3DD3", "Watchwords Plugin", 
        Description = "Add daily watchwords to your blog",
		ImagePath = "Images.WatchwordIcon.png", 
        HasEditableOptions = true,
		PublisherUrl = "http://publisher.example/"
	)]
	[InsertableContentSource("Watchword")]
	public class Plugin : ContentSource
	{
        /// <summary>
        /// Assigned in Initialize; EditOptions and CreateContent dereference it without a null
        /// check.
        /// </summary>
        private WatchwordSettings Properties;

        public override void Initialize(IProperties pluginOptions)
        {
            base.Initialize(pluginOptions);
            Properties = new WatchwordSettings(pluginOptions);
        }

        public override void EditOptions(System.Windows.Forms.IWin32Window dialogOwner)
        {
            OptionsDialog options = new OptionsDialog();

            // Preselects the stored language; a new choice is saved only when the dialog returns
            // OK.
            options.SelectedLanguage = Properties.Language;

            DialogResult result = options.ShowDialog();
            if (result == DialogResult.OK)
            {
                Properties.Language = options.SelectedLanguage;
            }
        }

        public override System.Windows.Forms.DialogResult CreateContent(IWin32Window dialogOwner, ref string newContent)
        {
            string watchwords = string.Empty;
            string url =  "http://www.losung.de/cgi-bin/today.pl?inline=2";

            // With an empty language the request is sent without a lang parameter.
            if (Properties.Language.Length > 0)
                url +=  "&lang=" + Properties.Language;

            // A cache hit needs the same language and a stored date equal to today. For example,
            // text fetched yesterday, or fetched for another language, triggers a new request. On
            // first use CacheDate reads as DateTime.MinValue, so even when both languages are
            // empty the check misses.
            if (Properties.CacheLanguage == Properties.Language && Properties.CacheDate.Date == DateTime.Today)
            {
                watchwords = Properties.CacheString;
            }
            else
            {
                try
                {
                    WebRequest Request = WebRequest.Create(url);
                    // The timeout is in milliseconds and matches the five seconds named in the
                    // error message.
                    Request.Timeout = 5000;
                    using (WebResponse Response = Request.GetResponse())
                    using (StreamReader ResponseReader = new StreamReader(
                        Response.GetResponseStream(), Encoding.GetEncoding("ISO-8859-15")))
                    {
                        watchwords = ResponseReader.ReadToEnd();

                        ResponseReader.Close();
                    }

                    // The cache is written only after a successful read, so a failed request
                    // leaves the previous entry intact.
                    Properties.CacheString = watchwords;
                    Properties.CacheDate = DateTime.Today;
                    Properties.CacheLanguage = Properties.Language;
                }
                catch
                {
                    // Any failure returns Cancel, so nothing is inserted and newContent keeps its
                    // incoming value.
                    PluginDiagnostics.DisplayError("Error requesting Watchwords server",
                    "Todays Watchwords couldn't be fetched from "+ url + " within 5 seconds.");
                    return DialogResult.Cancel;
                }
            }

            newContent = watchwords;

            return DialogResult.OK;
        }
    }

    /// <summary>
    /// Typed view over the plugin's IProperties. Each property reads and writes its own string key
    /// directly, so values persist in the host's store rather than in this object.
    /// </summary>
    internal class WatchwordSettings
    {
        private const string LANGUAGE = "Language";
        private const string CACHELANGUAGE = "CacheLanguage";
        private const string CACHEDATE = "CacheDate";
        private const string CACHESTRING = "CacheString";

        private IProperties _properties;

        public WatchwordSettings(IProperties properties)
        {
            _properties = properties;
        }

        public string Language
        {
            get
            {
                return _properties.GetString(LANGUAGE, string.Empty);
            }
            set
            {
                _properties.SetString(LANGUAGE, value);
            }
        }

        public string CacheLanguage
        {
            get
            {
                return _properties.GetString(CACHELANGUAGE, string.Empty);
            }
            set
            {
                _properties.SetString(CACHELANGUAGE, value);
            }
        }

        public DateTime CacheDate
        {
            get
            {
                // The date is stored as a short date string in the current culture and parsed
                // back, so only the date part survives. The MinValue default means no cached entry
                // yet.
                return DateTime.Parse(_properties.GetString(CACHEDATE, DateTime.MinValue.ToShortDateString()));
            }
            set
            {
                _properties.SetString(CACHEDATE, value.ToShortDateString());
            }
        }

        public string CacheString
        {
            get
            {
                return _properties.GetString(CACHESTRING, string.Empty);
            }
            set
            {
                _properties.SetString(CACHESTRING, value);
            }
        }
    }
}
