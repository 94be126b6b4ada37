/*
 * Holds a global debug switch and writes messages to standard output.
 */
using System;

namespace PridaTix
{
    public class ConsoleHelper
    {
        public static bool DebugMode { get; set; }

        public void WriteToConsole(string message)
        {
            Console.WriteLine(message);
        }
    }
}
