// Stand-in for the media player: records what is "currently playing" where the player keeps it,
// under HKCU\Software\Microsoft\MediaPlayer\CurrentMetadata.
//   MediaPlayer TITLE AUTHOR ALBUM DURATION   starts playing a track
//   MediaPlayer --stop                        stops playing
using System;
using Microsoft.Win32;

namespace MediaPlayer
{
    public static class Program
    {
        private const string CurrentMetadata = @"Software\Microsoft\MediaPlayer\CurrentMetadata";

        public static int Main(string[] args)
        {
            if (args.Length == 1 && args[0] == "--stop")
            {
                Registry.CurrentUser.DeleteSubKeyTree(CurrentMetadata, false);
                return 0;
            }
            if (args.Length != 4)
            {
                Console.Error.WriteLine("Usage: MediaPlayer TITLE AUTHOR ALBUM DURATION | --stop");
                return 1;
            }
            using (RegistryKey key = Registry.CurrentUser.CreateSubKey(CurrentMetadata))
            {
                key.SetValue("Title", args[0]);
                key.SetValue("Author", args[1]);
                key.SetValue("Album", args[2]);
                key.SetValue("durationString", args[3]);
            }
            return 0;
        }
    }
}
