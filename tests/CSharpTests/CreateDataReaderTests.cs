/*
 * Clicks CreateDataReader.Form1's Button1 once against the pubs server, then checks the text of
 * the message box that the click raises and the four column panes it fills.
 */
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

namespace CSharpTests
{
    /// <summary>Needs the SQL Server stand-in running.</summary>
    public class CreateDataReaderTests
    {
        [Fact]
        public void GetDataShowsTheContractTypeThenListsTheAuthorsInFourPanes()
        {
            using (var form = new CreateDataReader.Form1())
            using (var timer = new Timer { Interval = 100 })
            {
                form.Show();
                string shown = null;
                // The message box is modal: read its text and close it from inside its loop.
                timer.Tick += (sender, e) =>
                {
                    // The box is found by its form type name and its text is read from the private
                    // field msgbox_text, so the test depends on a WinForms implementation with
                    // that name and field.
                    Form box = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f.GetType().Name == "MessageBoxForm");
                    if (box != null)
                    {
                        shown = (string)box.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(box);
                        box.Close();
                    }
                };
                // Started before the click, because PerformClick does not return while the modal
                // box is open; each 100 ms tick looks for the box until one is found and closed.
                timer.Start();
                ((Button)form.Controls["Button1"]).PerformClick();
                timer.Stop();

                Assert.Equal("System.Boolean", shown);
                // Each pane is its column name, a 14-dash rule, then one value and a tab per
                // author, every line ending in CRLF; five authors give seven lines.
                Assert.Equal("au_id\r\n--------------\r\n101-20-3001\t\r\n102-30-4002\t\r\n103-40-5003\t\r\n104-50-6004\t\r\n105-60-7005\t\r\n", form.Controls["TextBox1"].Text);
                Assert.Equal("au_lname\r\n--------------\r\nMarlow\t\r\nQuill\t\r\nFerris\t\r\nHollis\t\r\nAcker\t\r\n", form.Controls["TextBox2"].Text);
                Assert.Equal("au_fname\r\n--------------\r\nEdith\t\r\nOscar\t\r\nNadia\t\r\nBen\t\r\nJune\t\r\n", form.Controls["TextBox3"].Text);
                Assert.Equal("phone\r\n--------------\r\n415 555-0101\t\r\n408 555-0102\t\r\n503 555-0103\t\r\n801 555-0104\t\r\n615 555-0105\t\r\n", form.Controls["TextBox4"].Text);
            }
        }
    }
}
