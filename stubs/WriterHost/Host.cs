// Stand-in for the blog editor itself: a short host that loads the plug-ins from Plugins/ beside
// it, whatever the working directory, and runs them, one command after another in one process:
//   list | insert NAME | options NAME | edit | resize W H
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Microsoft.Win32;
using WindowsLive.Writer.Api;

namespace WriterHost
{
    public class Host
    {
        /// <summary>Each plug-in's options live under this key, in a subkey named by its id.</summary>
        public const string OptionsKey = @"Software\WriterHost\PluginOptions";

        private readonly List<WriterPlugin> plugins = new List<WriterPlugin>();
        private readonly TextWriter output;
        private SmartContentSource smartSource;
        private SmartContent smartContent;

        public Host(string pluginDir, TextWriter output)
        {
            this.output = output;
            foreach (string file in Directory.GetFiles(pluginDir, "*.dll").OrderBy(f => f))
            {
                foreach (Type type in Assembly.LoadFrom(file).GetTypes())
                {
                    WriterPluginAttribute plugin = Attribute<WriterPluginAttribute>(type);
                    if (plugin != null && (type.IsSubclassOf(typeof(ContentSource)) || type.IsSubclassOf(typeof(SmartContentSource))))
                    {
                        WriterPlugin instance = (WriterPlugin)Activator.CreateInstance(type);
                        instance.Initialize(new RegistryProperties(OptionsKey + "\\" + plugin.Id));
                        plugins.Add(instance);
                    }
                }
            }
        }

        [STAThread]
        public static int Main(string[] args)
        {
            try
            {
                new Host(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Plugins"), Console.Out).Run(args);
                return 0;
            }
            catch (Exception ex)
            {
                Console.Error.WriteLine(ex.Message);
                return 1;
            }
        }

        public void Run(params string[] args)
        {
            for (int i = 0; i < args.Length; i++)
            {
                switch (args[i])
                {
                    case "list": List(); break;
                    case "insert": Insert(Find(args[++i])); break;
                    case "options": Find(args[++i]).EditOptions(null); break;
                    case "edit": Edit(); break;
                    case "resize": Resize(new Size(int.Parse(args[++i]), int.Parse(args[++i]))); break;
                    default: throw new ArgumentException("Unknown command: " + args[i]);
                }
            }
        }

        private static T Attribute<T>(Type type) where T : Attribute
        {
            return (T)System.Attribute.GetCustomAttribute(type, typeof(T));
        }

        private WriterPlugin Find(string name)
        {
            WriterPlugin plugin = plugins.FirstOrDefault(p => Attribute<WriterPluginAttribute>(p.GetType()).Name == name);
            if (plugin == null) throw new ArgumentException("No plug-in named " + name);
            return plugin;
        }

        private void List()
        {
            foreach (WriterPlugin plugin in plugins)
            {
                Type type = plugin.GetType();
                WriterPluginAttribute attribute = Attribute<WriterPluginAttribute>(type);
                string icon = "none";
                using (Stream stream = type.Assembly.GetManifestResourceStream(type.Namespace + "." + attribute.ImagePath))
                {
                    if (stream != null)
                        using (Bitmap bitmap = new Bitmap(stream)) icon = bitmap.Width + "x" + bitmap.Height;
                }
                output.WriteLine("{0} | Insert: {1} | options: {2} | icon: {3}", attribute.Name,
                    Attribute<InsertableContentSourceAttribute>(type).MenuText, attribute.HasEditableOptions ? "yes" : "no", icon);
            }
        }

        /// <summary>
        /// Plug-ins get null as their dialog owner and as the publishing context here, where the
        /// real editor passes its own window and the publishing context of the blog being posted
        /// to.
        /// </summary>
        private void Insert(WriterPlugin plugin)
        {
            string html = null;
            DialogResult result;
            if (plugin is ContentSource)
            {
                result = ((ContentSource)plugin).CreateContent(null, ref html);
            }
            else
            {
                SmartContentSource source = (SmartContentSource)plugin;
                SmartContent content = new SmartContent();
                result = source.CreateContent(null, content);
                if (result == DialogResult.OK)
                {
                    smartSource = source;
                    smartContent = content;
                    // The publish HTML is made right at insert here, while the real editor makes
                    // it when the post is published.
                    html = source.GeneratePublishHtml(content, null);
                }
            }
            output.WriteLine("Result: " + result);
            output.WriteLine(string.IsNullOrEmpty(html) ? "No content." : html);
        }

        private void Edit()
        {
            if (smartContent == null) throw new InvalidOperationException("No smart content: insert one first.");
            SmartContentEditor editor = smartSource.CreateEditor(null);
            editor.SelectedContent = smartContent;
            editor.ContentEdited += delegate { output.WriteLine(smartSource.GeneratePublishHtml(smartContent, null)); };
            editor.Dock = DockStyle.Fill;
            using (Form sidebar = new Form { Text = "Sidebar", ClientSize = editor.Size })
            {
                sidebar.Controls.Add(editor);
                sidebar.ShowDialog();
            }
        }

        private void Resize(Size size)
        {
            if (smartContent == null) throw new InvalidOperationException("No smart content: insert one first.");
            // OnResizeComplete is called at once with the size given on the command line, while
            // the real editor calls it after the user has resized the content.
            if (smartSource.ResizeCapabilities == ResizeCapabilities.Resizable)
                smartSource.OnResizeComplete(smartContent, size);
            foreach (KeyValuePair<string, string> property in smartContent)
                output.WriteLine(property.Key + ": " + property.Value);
        }

        /// <summary>A smart content's properties, kept for the run.</summary>
        private class SmartContent : SortedDictionary<string, string>, ISmartContent, IProperties
        {
            public IProperties Properties { get { return this; } }
            public string GetString(string name, string defaultValue)
            {
                string value;
                return TryGetValue(name, out value) ? value : defaultValue;
            }
            public void SetString(string name, string value) { this[name] = value; }
        }

        /// <summary>A plug-in's options, kept between runs in the current user's registry.</summary>
        private class RegistryProperties : IProperties
        {
            private readonly string keyName;
            public RegistryProperties(string keyName) { this.keyName = keyName; }
            public string GetString(string name, string defaultValue)
            {
                using (RegistryKey key = Registry.CurrentUser.OpenSubKey(keyName))
                    return key == null ? defaultValue : (string)key.GetValue(name, defaultValue);
            }
            public void SetString(string name, string value)
            {
                using (RegistryKey key = Registry.CurrentUser.CreateSubKey(keyName)) key.SetValue(name, value);
            }
        }
    }
}
