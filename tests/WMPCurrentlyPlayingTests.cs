/*
 * Checks the currently-playing insert. It first sets the player state through
 * MediaPlayer.Program.Main, then runs the host's insert command.
 */
using Xunit;

namespace Plugins.Tests
{
    public class WMPCurrentlyPlayingTests
    {
        private static readonly string[] Insert = { "insert", "Windows Media Player Currently Playing" };

        [Fact]
        public void InsertsThePlayingTrackHtmlEncoded()
        {
            // The four arguments appear in the inserted line joined by " - ", with the last one in
            // parentheses, and each is HTML-encoded.
            MediaPlayer.Program.Main(new[] { "A <B>", "C & D", "Album", "3:05" });

            Assert.Contains(Session.Inserted("<p>&nbsp;</p><p class='media'>[ Currently Playing : A &lt;B&gt; - C &amp; D - Album (3:05) ]</p>"),
                Session.Run(Insert));
        }

        [Fact]
        public void InsertsNothingWhenNothingIsPlaying()
        {
            MediaPlayer.Program.Main(new[] { "--stop" });

            // With nothing playing, the result is still OK but the content is "No content.".
            Assert.Contains(Session.Inserted("No content."), Session.Run(Insert));
        }
    }
}
