/*
 * Inserts the clipboard's text unchanged as new post content, prompting the user once to copy
 * something when the clipboard holds no text.
 */
using System.Windows.Forms;

using WindowsLive.Writer.Api;

namespace PasteSourceAsHtml
{
    [WriterPlugin("1ac4dfd4-4264-44e8-8b49-a9739f136815", "Paste Source As Html")]
    [InsertableContentSource("Paste as Html")]
    public class Plugin : ContentSource
    {
        public override DialogResult CreateContent(IWin32Window dialogOwner, ref string newContent)
        {
            DialogResult result = DialogResult.OK;

            if (Clipboard.ContainsText())
                newContent = Clipboard.GetText();
            else
            {
                // OK means the user says HTML is now copied; Cancel is returned as-is so no
                // content is inserted.
                result = MessageBox.Show(dialogOwner, "Copy your HTML to the clipboard.", "Paste as Html", MessageBoxButtons.OKCancel);

                // The clipboard is checked again after the prompt; if it still holds no text, OK
                // is returned with newContent left untouched.
                if (result == DialogResult.OK && Clipboard.ContainsText())
                    newContent = Clipboard.GetText();
            }

            return result;
        }
    }
}
