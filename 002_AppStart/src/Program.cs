using System.Diagnostics;


namespace AppStart
{
    class Program
    {
        static void Main(string[] args)
        {
            // With no argument, exit silently instead of throwing.
            if (args == null || args.Length == 0)
                return;
            // Only the first argument is used; Process.Start on .NET Framework opens it through
            // the shell's default handler.
            Process.Start(args[0]);
        }
    }
}
