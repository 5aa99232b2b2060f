// Stand-in for the blog editor's plug-in API (WindowsLive.Writer.Api), which no registry serves:
// only the members that the five plug-ins and the host in stubs/WriterHost call.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace WindowsLive.Writer.Api
{
    [AttributeUsage(AttributeTargets.Class)]
    public sealed class WriterPluginAttribute : Attribute
    {
        public WriterPluginAttribute(string id, string name) { Id = id; Name = name; }
        public string Id { get; private set; }
        public string Name { get; private set; }
        public string ImagePath { get; set; }
        public bool HasEditableOptions { get; set; }
        public string Description { get; set; }
        public string PublisherUrl { get; set; }
    }

    [AttributeUsage(AttributeTargets.Class)]
    public sealed class InsertableContentSourceAttribute : Attribute
    {
        public InsertableContentSourceAttribute(string menuText) { MenuText = menuText; }
        public string MenuText { get; private set; }
    }

    public interface IProperties
    {
        string GetString(string name, string defaultValue);
        void SetString(string name, string value);
    }

    public interface ISmartContent
    {
        IProperties Properties { get; }
    }

    public interface ISmartContentEditorSite { }

    public interface IPublishingContext { }

    public enum ResizeCapabilities { None, Resizable }

    public abstract class WriterPlugin
    {
        /// <summary>
        /// Initialize keeps nothing in this stub, and there is no Options property, while the real
        /// WriterPlugin keeps pluginOptions and returns them from Options.
        /// </summary>
        public virtual void Initialize(IProperties pluginOptions) { }
        public virtual void EditOptions(IWin32Window dialogOwner) { }
    }

    public abstract class ContentSource : WriterPlugin
    {
        public abstract DialogResult CreateContent(IWin32Window dialogOwner, ref string newContent);
    }

    public abstract class SmartContentSource : WriterPlugin
    {
        public abstract DialogResult CreateContent(IWin32Window dialogOwner, ISmartContent newContent);
        public abstract SmartContentEditor CreateEditor(ISmartContentEditorSite editorSite);
        public abstract string GeneratePublishHtml(ISmartContent content, IPublishingContext publishingContext);
        public virtual ResizeCapabilities ResizeCapabilities { get { return ResizeCapabilities.None; } }
        public virtual void OnResizeComplete(ISmartContent content, Size newSize) { }
    }

    public class SmartContentEditor : UserControl
    {
        public ISmartContent SelectedContent { get; set; }
        public event EventHandler ContentEdited;
        protected void OnContentEdited()
        {
            if (ContentEdited != null) ContentEdited(this, EventArgs.Empty);
        }
    }

    public static class PluginDiagnostics
    {
        public static void DisplayError(string title, string description)
        {
            MessageBox.Show(description, title, MessageBoxButtons.OK, MessageBoxIcon.Error);
        }
    }
}

namespace WindowsLive.Writer.Controls
{
    /// <summary>The sidebar's section header: a label that shows HeaderText.</summary>
    public class SectionHeaderControl : Label
    {
        public string HeaderText { get { return Text; } set { Text = value; } }
    }
}
