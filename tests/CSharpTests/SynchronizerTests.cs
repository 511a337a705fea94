/*
 * Checks that one click of Synchronizer.Form1's Button1 leaves 100 in TextBox1 and a second click
 * 200.
 */
using System.Windows.Forms;
using Xunit;

namespace CSharpTests
{
    public class SynchronizerTests
    {
        [Fact]
        public void StartCountsBothThreadsToOneHundred()
        {
            using (var form = new Synchronizer.Form1())
            {
                form.Show();
                ((Button)form.Controls["Button1"]).PerformClick();
                // The text is read straight after PerformClick, so both threads must already be
                // done when the click returns.
                Assert.Equal("100", form.Controls["TextBox1"].Text);
                // A second click runs both threads again on the same tally.
                ((Button)form.Controls["Button1"]).PerformClick();
                Assert.Equal("200", form.Controls["TextBox1"].Text);
            }
        }
    }
}
