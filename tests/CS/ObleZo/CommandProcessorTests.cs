/*
 * Tests how CommandProcessor turns a Command into the text it would send to DmServer, and that a
 * cancelled processor sends nothing.
 */
using System.Linq;
using belderio.Mining.ObleZo;
using belderio.Mining.ObleZo.API;
using Xunit;

namespace ObleZoTests
{
    public class CommandProcessorTests
    {
        /// <summary>
        /// Pads each line to 256 characters and joins them with no separator, which is the form the
        /// expected script takes.
        /// </summary>
        private static string Lines(params string[] lines)
        {
            return string.Concat(lines.Select(l => l.PadRight(256)));
        }

        [Fact]
        public void CommandBecomesTheScriptSentToTheServer()
        {
            var command = new Command("COPY");
            command.Files.Add(new NamedValue("IN", "holes"));
            // The OUT file with a null value does not appear in the script.
            command.Files.Add(new NamedValue("OUT", null));
            command.Files.Add(new NamedValue("OUT", "copy"));
            command.Parameters.Add(new NamedValue("APPEND", "0"));
            // The criterion appears in the script as AU>1.
            command.Retrievals.Add(new Criterion("AU", Relation.GREATER_THAN_OR_EQUAL_TO, "1"));
            command.Responses.Add(new Reply("YES"));
            CommandProcessor.SetWorkingFolder(System.IO.Path.GetTempPath());

            // No DmServer is set here, so the processor reports that through its exception.
            var e = Assert.Throws<CommandProcessorException>(() => CommandProcessor.Process(command));

            var script = Lines("! ", "!LOCDBON ", "!COPY &IN(holes),", "&OUT(copy),", "@APPEND=0,", "AU>1", "YES", "!svquit ");
            Assert.Equal(script, CommandProcessor.GetLastInput());
            Assert.Equal(script, e.DmServerStdin);
        }

        [Fact]
        public void CancelledProcessorSendsNothing()
        {
            CommandProcessor.Cancel();
            try
            {
                var e = Assert.Throws<CommandProcessorException>(() => CommandProcessor.Process(new Command("COPY")));
                Assert.Equal(string.Empty, e.DmServerStdin);
            }
            finally
            {
                // IsCancelled is static, so it is reset for later tests even if an assertion
                // fails.
                CommandProcessor.IsCancelled = false;
            }
        }
    }
}
