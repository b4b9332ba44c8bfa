using Microsoft.VisualBasic.ApplicationServices;
using Microsoft.VisualBasic.Devices;

namespace Fennedex_Updater.My
{
    // What the converted Visual Basic code calls of its My namespace.
    internal static class MyProject
    {
        internal static readonly Computer Computer = new Computer();

        internal static class Application
        {
            internal static readonly AssemblyInfo Info = new AssemblyInfo(typeof(MyProject).Assembly);
        }
    }
}
