/*
 * Checks that Describe, writing to a StringWriter, puts effect markers on a method, its parameter
 * and its return value, all on one line.
 */
using System.IO;
using Xunit;

namespace ContractsSystem.Tests
{
    public class DescribeTests
    {
        [Fact]
        public void DescribeShowsMethodParameterAndReturnEffects()
        {
            var output = new StringWriter();
            ContractsExample.Program.Describe(typeof(Contracts.System.Text.UTF8Encoding), output);

            Assert.Contains(
                "[Writable] String GetString([Immutable] Byte[] bytes, Int32 index, Int32 count) [return: Writable]",
                output.ToString());
        }
    }
}
