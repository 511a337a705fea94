/*
 * Clicks ReadFields.Form1's Button1 twice against the pubs server and checks that each of the four
 * panes then holds the same listing two times over.
 */
using System.Windows.Forms;
using Xunit;

namespace CSharpTests
{
    /// <summary>Needs the SQL Server stand-in running, with the users file for the Windows login.</summary>
    public class ReadFieldsTests
    {
        [Fact]
        public void GetDataListsTheAuthorsInFourPanesAndEachClickAppendsOneListing()
        {
            using (var form = new ReadFields.Form1())
            {
                form.Show();
                var button = (Button)form.Controls["Button1"];
                button.PerformClick();
                // A second click must add a further listing rather than replace the first, which
                // Twice checks.
                button.PerformClick();

                // The final empty string makes each listing end in CRLF once joined; the rule here
                // is 12 dashes, against 14 in CreateDataReader.
                string[] ids = { "au_id", "------------", "101-20-3001", "102-30-4002", "103-40-5003", "104-50-6004", "105-60-7005", "" };
                string[] lastNames = { "au_lname", "------------", "Marlow", "Quill", "Ferris", "Hollis", "Acker", "" };
                string[] firstNames = { "au_fname", "------------", "Edith", "Oscar", "Nadia", "Ben", "June", "" };
                string[] phones = { "phone", "------------", "415 555-0101", "408 555-0102", "503 555-0103", "801 555-0104", "615 555-0105", "" };
                Assert.Equal(Twice(ids), form.Controls["TextBox1"].Text);
                Assert.Equal(Twice(lastNames), form.Controls["TextBox2"].Text);
                Assert.Equal(Twice(firstNames), form.Controls["TextBox3"].Text);
                Assert.Equal(Twice(phones), form.Controls["TextBox4"].Text);
            }
        }

        /// <summary>
        /// For { "a", "b", "" }, Join gives "a\r\nb\r\n", and the result is that text twice.
        /// </summary>
        private static string Twice(string[] lines)
        {
            string listing = string.Join("\r\n", lines);
            return listing + listing;
        }
    }
}
