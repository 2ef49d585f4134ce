/*
 * Checks that MainForm opens at the size and place stored in MySettings.Default and writes later
 * changes back to it.
 */
using System.Drawing;
using ExpressDB.My;
using Xunit;

namespace ExpressDB.Tests
{
    public class StartTests
    {
        [Fact]
        public void MainFormOpensAtTheSavedSizeAndPlaceAndWritesChangesBack()
        {
            // These values are set before the form is created so that it opens with them.
            MySettings.Default.Size = new Size(901, 601);
            MySettings.Default.Location = new Point(11, 21);
            using (MainForm form = new MainForm())
            {
                form.Show();
                Assert.Equal(new Size(901, 601), form.Size);
                Assert.Equal(new Point(11, 21), form.Location);

                // The settings are checked right after the change, without closing the form.
                form.Size = new Size(702, 502);
                form.Location = new Point(33, 44);

                Assert.Equal(new Size(702, 502), MySettings.Default.Size);
                Assert.Equal(new Point(33, 44), MySettings.Default.Location);
            }
        }
    }
}
