/*
 * Checks the watchword insert against a local service stub. Each test starts with the plug-in's
 * registry options removed, so no language or cache carries over. The stub is reached through the
 * process-wide default proxy. The tests cover the daily cache, the language kept by the options
 * dialog, and the error shown when the server is down with nothing cached.
 */
using System;
using System.IO;
using System.Net;
using System.Text;
using System.Windows.Forms;
using Microsoft.Win32;
using WebServices;
using WriterHost;
using Xunit;

namespace Plugins.Tests
{
    public class WatchwordsTests : IDisposable
    {
        private const string Options = Host.OptionsKey + @"\3473682A-572F-4730-ACB6-CAE3329E3DD3";
        private static readonly string[] Insert = { "insert", "Watchwords Plugin" };
        private readonly ServiceStub services = new ServiceStub(0);

        public WatchwordsTests()
        {
            // Deletes any saved language and cached watchword. The false argument means a missing
            // key is not an error.
            Registry.CurrentUser.DeleteSubKeyTree(Options, false);
            services.Start();
            // WebRequests in this process that use the default proxy, including this test's Served
            // calls, go to the stub on the port it reports after Start.
            WebRequest.DefaultWebProxy = new WebProxy("127.0.0.1", services.Port);
        }

        public void Dispose()
        {
            services.Stop();
        }

        /// <summary>What the watchword server answers today for this query.</summary>
        private static string Served(string query)
        {
            // The query is appended after the fixed parameters, for example "&lang=fr". The body
            // is decoded as ISO-8859-15.
            using (WebResponse response = WebRequest.Create("http://www.losung.de/cgi-bin/today.pl?inline=2" + query).GetResponse())
            using (StreamReader reader = new StreamReader(response.GetResponseStream(), Encoding.GetEncoding("ISO-8859-15")))
                return reader.ReadToEnd();
        }

        private static Action<Form> Choose(string language)
        {
            // Returns a step for the options dialog that selects the language in cmbLanguage and
            // confirms with btnOK.
            return options =>
            {
                Session.Find<ComboBox>(options, "cmbLanguage").SelectedItem = language;
                Session.Click(options, "btnOK");
            };
        }

        [Fact]
        public void InsertsTodaysWatchwordAndTheSecondInsertThatDayComesFromTheCache()
        {
            string today = Served(string.Empty);
            // Checks the text carries today's date, so the later match shows that today's text was
            // inserted.
            Assert.Contains(DateTime.Today.ToString("yyyy-MM-dd"), today);

            Assert.Contains(Session.Inserted(today), Session.Run(Insert));
            services.Stop();
            // The stub is stopped, so this second insert can only be served from the cache written
            // by the first one.
            Assert.Contains(Session.Inserted(today), Session.Run(Insert));
        }

        [Fact]
        public void ChosenLanguageIsRequestedAndKeptForLaterRuns()
        {
            string french = Served("&lang=fr");
            // The French text must differ from the default, otherwise the test could not tell that
            // the language was used.
            Assert.NotEqual(Served(string.Empty), french);

            Assert.Contains(Session.Inserted(french), Session.Run(new[] { "options", "Watchwords Plugin", "insert", "Watchwords Plugin" }, Choose("French")));
            // A new session with no options step still gets French, so the choice was saved.
            Assert.Contains(Session.Inserted(french), Session.Run(Insert));
        }

        [Fact]
        public void CancelledOptionsKeepTheLanguage()
        {
            Session.Run(new[] { "options", "Watchwords Plugin" }, options =>
            {
                Session.Find<ComboBox>(options, "cmbLanguage").SelectedItem = "Spanish";
                Session.Click(options, "btnCancel");
            });

            // Cancel must discard the Spanish selection, so the default-language text is expected.
            Assert.Contains(Session.Inserted(Served(string.Empty)), Session.Run(Insert));
        }

        [Fact]
        public void CacheFromAnotherDayIsNotUsed()
        {
            using (RegistryKey key = Registry.CurrentUser.CreateSubKey(Options))
            {
                key.SetValue("CacheString", "yesterday's watchword");
                // The cached date is one day back, written in short date format, so this cache
                // must be ignored and a new request made.
                key.SetValue("CacheDate", DateTime.Today.AddDays(-1).ToShortDateString());
            }

            Assert.Contains(Session.Inserted(Served(string.Empty)), Session.Run(Insert));
        }

        [Fact]
        public void ServerDownAndNothingCachedShowsTheErrorAndInsertsNothing()
        {
            services.Stop();

            // Spanish is chosen and there is no cache, so the insert must contact the stopped
            // server. The error box is the second dialog, and its OK leads to a cancelled insert.
            string output = Session.Run(new[] { "options", "Watchwords Plugin", "insert", "Watchwords Plugin" }, Choose("Spanish"), error =>
            {
                Assert.Equal("Error requesting Watchwords server", error.Text);
                Session.Click(error, "OK");
            });

            Assert.Contains("Result: Cancel" + Environment.NewLine + "No content.", output);
        }
    }
}
