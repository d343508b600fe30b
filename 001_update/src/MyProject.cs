using Microsoft.VisualBasic.ApplicationServices;
using Microsoft.VisualBasic.Devices;
namespace update.My
{
    // The VB My members that update.cs calls, handed on to VB's own classes
    internal static class MyProject
    {
        internal static class Application
        {
            internal static readonly AssemblyInfo Info = new AssemblyInfo(typeof(MyProject).Assembly);
        }
        internal static readonly Computer Computer = new Computer();
    }
}
