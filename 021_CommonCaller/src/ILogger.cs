/*
 * Minimal logging sink with plain and format-string overloads.
 */
namespace CommonCaller
{

    public interface ILogger
    {
        void Log(string msg);

        void Log(string format, params object[] strings);
    }
}
