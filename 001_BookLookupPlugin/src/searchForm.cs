using System;
using System.Net;
using System.Windows.Forms;
using System.Xml;

namespace BookLookupPlugin
{
    /// <summary>
    /// Searches the Amazon E-Commerce web service for books. Subitems of each result:
    /// 0 title, 1 author, 2 detail page URL, 3 medium image URL.
    /// </summary>
    public partial class searchForm : Form
    {
        private const string SearchUrl = "http://webservices.amazon.com/onca/xml?Service=AWSECommerceService"
            + "&Operation=ItemSearch&SearchIndex=Books&ResponseGroup=Medium&Keywords=";

        public searchForm()
        {
            InitializeComponent();
        }

        /// <summary>The chosen result, or null when none was chosen.</summary>
        public ListViewItem ResultListViewItem { get; set; }

        private void btnSearch_Click(object sender, EventArgs e)
        {
            try
            {
                XmlDocument response = new XmlDocument();
                using (WebResponse webResponse = WebRequest.Create(SearchUrl + Uri.EscapeDataString(txtKeywords.Text)).GetResponse())
                {
                    response.Load(webResponse.GetResponseStream());
                }
                lvResults.Items.Clear();
                foreach (XmlNode item in response.GetElementsByTagName("Item"))
                {
                    lvResults.Items.Add(new ListViewItem(new string[] {
                        Value(item, "ItemAttributes/Title"), Value(item, "ItemAttributes/Author"),
                        Value(item, "DetailPageURL"), Value(item, "MediumImage/URL") }));
                }
            }
            catch (Exception)
            {
                // A failed lookup closes with no item and a result other than Cancel.
                ResultListViewItem = null;
                DialogResult = DialogResult.Abort;
            }
        }

        private static string Value(XmlNode item, string path)
        {
            XmlNode node = item.SelectSingleNode(path);
            return node == null ? string.Empty : node.InnerText;
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            ResultListViewItem = lvResults.SelectedItems.Count > 0 ? lvResults.SelectedItems[0] : null;
            DialogResult = DialogResult.OK;
        }
    }
}
