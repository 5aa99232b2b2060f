/*
 * Checks the host's list command, which prints each loaded plug-in's name, insert menu text and
 * whether it has options, plus the size of its embedded icon, or none when that resource isn't
 * found.
 */
using Xunit;

namespace Plugins.Tests
{
    public class HostTests
    {
        [Fact]
        public void ListShowsEveryPluginWithItsIcon()
        {
            string output = Session.Run(new[] { "list" });

            Assert.Contains("Book Lookup Plugin | Insert: Book Information | options: no | icon: 16x16", output);
            Assert.Contains("Paste Source As Html | Insert: Paste as Html | options: no | icon: none", output);
            Assert.Contains("Insert Tags | Insert: Tags | options: yes | icon: 16x16", output);
            Assert.Contains("Watchwords Plugin | Insert: Watchword | options: yes | icon: 16x16", output);
            Assert.Contains("Windows Media Player Currently Playing | Insert: WMP Currently Playing | options: no | icon: 16x16", output);
        }
    }
}
