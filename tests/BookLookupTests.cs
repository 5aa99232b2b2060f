using System;
using System.Net;
using System.Windows.Forms;
using WebServices;
using Xunit;

namespace Plugins.Tests
{
    public class BookLookupTests : IDisposable
    {
        private static readonly string[] Insert = { "insert", "Book Lookup Plugin" };
        /// <summary>
        /// Port 0 lets the system choose a free port, and Port can read the real number from the
        /// listener only after Start, which is why the proxy is set after Start in the constructor.
        /// </summary>
        private readonly ServiceStub services = new ServiceStub(0);

        public BookLookupTests()
        {
            services.Start();
            WebRequest.DefaultWebProxy = new WebProxy("127.0.0.1", services.Port);
        }

        public void Dispose()
        {
            services.Stop();
        }

        private static ListView Search(Form search, string keywords)
        {
            Session.Type(search, "txtKeywords", keywords);
            Session.Click(search, "btnSearch");
            return Session.Find<ListView>(search, "lvResults");
        }

        private static void Warning(Form warning)
        {
            Assert.Equal("Unable to retrieve data.  Please try again later.", Session.Message(warning));
            Session.Click(warning, "OK");
        }

        [Fact]
        public void SearchListsEveryMatchAndTheChosenBookIsInsertedAsATable()
        {
            string output = Session.Run(Insert, search =>
            {
                // Every keyword must appear in the title or the author, so the test data should
                // give two books for "austen" and narrow "pride austen" to Pride and Prejudice at
                // the top.
                Assert.Equal(2, Search(search, "austen").Items.Count);
                ListView results = Search(search, "pride austen");
                Assert.Equal(new[] { "Pride and Prejudice", "Jane Austen" }, new[] { results.Items[0].SubItems[0].Text, results.Items[0].SubItems[1].Text });
                results.Items[0].Selected = true;
                Session.Click(search, "btnOK");
            });

            Assert.Contains(Session.Inserted("<p><table border='0'><tr><td valign='top'><img src='http://books.example/images/0141439513.jpg' border='1'></td>"
                + "<td valign='top'><b>Pride and Prejudice</b><br>by Jane Austen<br><br>"
                + "<a href='http://books.example/dp/0141439513'>Read more about this title...</a></td></tr></table></p>"), output);
        }

        [Fact]
        public void CancelInsertsNothing()
        {
            Assert.Contains(Session.Inserted("No content."), Session.Run(Insert, search => Session.Click(search, "btnCancel")));
        }

        [Fact]
        public void OkWithNoChoiceShowsTheWarning()
        {
            Assert.Contains(Session.Inserted("No content."), Session.Run(Insert, search => Session.Click(search, "btnOK"), Warning));
        }

        [Fact]
        public void FailedLookupShowsTheWarning()
        {
            services.Stop();

            Assert.Contains(Session.Inserted("No content."), Session.Run(Insert, search => Search(search, "austen"), Warning));
        }

        [Fact]
        public void OnlyAbsoluteHttpUrlsAreKeptAndEverythingIsHtmlEncoded()
        {
            string output = Session.Run(Insert, search =>
            {
                search.GetType().GetProperty("ResultListViewItem").SetValue(search,
                    new ListViewItem(new[] { "<T>", "A & B", "javascript:alert(1)", "http://img.example/c.jpg?a=1&b='2'" }));
                search.DialogResult = DialogResult.OK;
            });

            Assert.Contains("<img src='http://img.example/c.jpg?a=1&amp;b=&#39;2&#39;' border='1'>", output);
            Assert.Contains("<b>&lt;T&gt;</b><br>by A &amp; B<br><br><a href=''>", output);
        }
    }
}
