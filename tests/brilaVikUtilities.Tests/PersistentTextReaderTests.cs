using System.IO;
using System.Text;
using brilaVik.Utilities;
using Xunit;

public class PersistentTextReaderTests
{
    [Fact]
    public void ReadsAGrowingFileFromWhereTheLastReadStopped()
    {
        string path = Path.GetTempFileName();
        File.WriteAllText(path, "שלום עולם, זו השורה הראשונה\r\nsecond", new UTF8Encoding(false));
        string hash; long position;
        using (var reader = new PersistentTextReader(path))
        {
            Assert.Equal("שלום עולם, זו השורה הראשונה", reader.ReadLine(out hash, out position));
            Assert.Null(reader.ReadLine(out hash, out position));
        }
        File.AppendAllText(path, " line\nthird\n");
        using (var reader = new PersistentTextReader(path, position, hash))
        {
            Assert.Equal("second line", reader.ReadLine(out hash, out position));
            Assert.Equal("third", reader.ReadLine(out hash, out position));
        }
        File.Delete(path);
    }
}
