/*
 * Checks that SuggestNameForOutputFile appends _metric for true and _imperial for false, and turns
 * each slash into an underscore while keeping spaces.
 */
using calmeZo.IO.Strings;
using Xunit;

namespace Tests.IO
{
    public class FileNameHelpersTests
    {
        [Fact]
        public void AnOutputFileNameTakesTheUnitSystemAndLosesWhatAFileNameMayNotHold()
        {
            Assert.Equal("Stope 12_metric", "Stope 12".SuggestNameForOutputFile(true));
            Assert.Equal("pit_2024_ring_imperial", "pit/2024/ring".SuggestNameForOutputFile(false));
        }
    }
}
