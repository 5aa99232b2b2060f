using System;
using System.Windows.Forms;

namespace Watchwords
{
    public partial class OptionsDialog : Form
    {
        // The watchword server's language codes in the drop-down's order; "" is its default.
        private static readonly string[] Languages = { "", "en", "fr", "es" };

        public OptionsDialog()
        {
            InitializeComponent();
        }

        public string SelectedLanguage
        {
            get { return Languages[cmbLanguage.SelectedIndex]; }
            set { cmbLanguage.SelectedIndex = Math.Max(0, Array.IndexOf(Languages, value)); }
        }
    }
}
