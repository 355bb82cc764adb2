using System.ComponentModel;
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
            // the shell's default handler. Where the runtime can't (Mono on Linux), the desktop's
            // opener xdg-open gets the file.
            try
            {
                Process.Start(args[0]);
            }
            catch (Win32Exception)
            {
                Process.Start("xdg-open", "\"" + args[0] + "\"");
            }
        }
    }
}
