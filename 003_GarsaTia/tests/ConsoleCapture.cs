using System;
using System.IO;

// Console output, registry and culture are process-wide.
[assembly: Xunit.CollectionBehavior(DisableTestParallelization = true)]

namespace GarsaTia.Tests
{
    /// <summary>
    /// What the action wrote to standard output, where the host stand-in's task dialogs go.
    /// </summary>
    static class ConsoleCapture
    {
        public static string Of(Action action)
        {
            var previous = Console.Out;
            var output = new StringWriter();
            Console.SetOut(output);
            try
            {
                action();
            }
            finally
            {
                Console.SetOut(previous);
            }
            return output.ToString();
        }
    }
}
