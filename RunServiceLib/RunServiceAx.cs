using System.Runtime.InteropServices;

namespace RunServiceLib
{
    /// <summary>
    /// The class's own interface: it shares IRunServiceAx's Guid, and CoClass lets callers create
    /// RunServiceAxClass through it.
    /// </summary>
    [Guid("12E0F996-ADF9-4F2A-8881-4C858A20215A")]
    [CoClass(typeof(RunServiceAxClass))]
    [ComImport]
    public interface RunServiceAx : IRunServiceAx, _IRunServiceAxEvents_Event
    {
    }
}
