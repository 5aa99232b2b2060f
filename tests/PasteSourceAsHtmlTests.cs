/*
 * Checks that the paste-source insert puts clipboard text into the post unchanged. When the
 * clipboard is empty it shows a prompt: OK reads the clipboard again, and Cancel inserts nothing.
 */
using System.Windows.Forms;
using Xunit;

namespace Plugins.Tests
{
    public class PasteSourceAsHtmlTests
    {
        private static readonly string[] Insert = { "insert", "Paste Source As Html" };

        [Fact]
        public void InsertsTheClipboardTextAsItIs()
        {
            // Markup and a bare ampersand are expected back exactly as copied, with no HTML
            // encoding.
            Clipboard.SetText("<b>x & y</b>");

            Assert.Contains(Session.Inserted("<b>x & y</b>"), Session.Run(Insert));
        }

        [Fact]
        public void EmptyClipboardPromptsAndOkPastesWhatWasCopied()
        {
            Clipboard.Clear();

            string output = Session.Run(Insert, prompt =>
            {
                Assert.Equal("Copy your HTML to the clipboard.", Session.Message(prompt));
                // The clipboard is filled only after the prompt has appeared, so the pasted text
                // must be read after OK is clicked.
                Clipboard.SetText("<i>copied</i>");
                Session.Click(prompt, "OK");
            });

            Assert.Contains(Session.Inserted("<i>copied</i>"), output);
        }

        [Fact]
        public void EmptyClipboardAndCancelInsertsNothing()
        {
            Clipboard.Clear();

            string output = Session.Run(Insert, prompt => Session.Click(prompt, "Cancel"));

            Assert.Contains("Result: Cancel" + System.Environment.NewLine + "No content.", output);
        }
    }
}
