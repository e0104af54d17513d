/*
 * Tests drive the static YkPosControl calls and check their 1/0 results. The constructor points
 * YKPOS_OUT at a fresh temp file for each test; the test then opens, prints, feeds or queries the
 * device, and Dispose closes it and deletes the file.
 */
using System;
using System.IO;
using System.Text;
using Xunit;

namespace CSharpDemo.Tests
{
    // The printer stand-in keeps one device per process, so these tests share one class and run in turn.
    public class YkPosControlTests : IDisposable
    {
        private readonly string output = Path.GetTempFileName();

        public YkPosControlTests()
        {
            // xUnit builds a new instance per test, so every test gets its own empty output file.
            Environment.SetEnvironmentVariable("YKPOS_OUT", output);
        }

        public void Dispose()
        {
            // Closing here resets the shared device, so the connection test can expect 0 before it
            // opens.
            YkPosControl.CloseDevice();
            File.Delete(output);
        }

        [Fact]
        public void PrintAfterOpenWritesTheStringAndALineFeed()
        {
            Assert.Equal(1, YkPosControl.OpenDevice());

            Assert.Equal(1, YkPosControl.PrintStr(new StringBuilder("我们大家sfsdfsdfdsf\n")));
            Assert.Equal(1, YkPosControl.FeedPaper());

            // The expected UTF-8 bytes are the string's own newline plus one more from FeedPaper.
            Assert.Equal(Encoding.UTF8.GetBytes("我们大家sfsdfsdfdsf\n\n"), File.ReadAllBytes(output));
        }

        [Fact]
        public void ConnectionAndStatusFollowTheDeviceState()
        {
            Assert.Equal(0, YkPosControl.IsConnected());
            Assert.Equal(0, YkPosControl.GetStatus());

            YkPosControl.OpenDevice();

            Assert.Equal(1, YkPosControl.IsConnected());
            Assert.Equal(1, YkPosControl.GetStatus());
        }

        [Fact]
        public void CloseEndsTheConnectionAndPrinting()
        {
            YkPosControl.OpenDevice();

            Assert.Equal(1, YkPosControl.CloseDevice());

            Assert.Equal(0, YkPosControl.IsConnected());
            Assert.Equal(0, YkPosControl.PrintStr(new StringBuilder("late")));
            Assert.Equal(0, YkPosControl.FeedPaper());
            // PrintStr returned 0 after close, so the file stays empty.
            Assert.Empty(File.ReadAllBytes(output));
        }
    }
}
