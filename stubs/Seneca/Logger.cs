// Stand-in for the maker's library it.seneca.logger: appends one line per call to a log file.
using System;
using System.IO;

namespace it.seneca.logger
{
    public enum LogLevel { Debug, Information, Warning, Error }

    public static class Logger
    {
        public static void Add(LogLevel level, string message, Exception ex)
        {
            File.AppendAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "log.txt"),
                string.Format("{0:s} {1} {2} {3}{4}", DateTime.Now, level, message, ex?.Message, Environment.NewLine));
        }
    }
}
