using System.Diagnostics;

namespace DMPLibrary
{
    /// <summary>The library's trace source ("DMPLibrary"); listeners come from the caller's configuration.</summary>
    internal static class Program
    {
        public static TraceSource ts = new TraceSource("DMPLibrary", SourceLevels.All);
    }
}
