using Xunit;

namespace PelvaTor.Tests
{
    /// <summary>The tests share the registry key, the log files and PelvaTor's windows: one at a time.</summary>
    [CollectionDefinition("PelvaTor", DisableParallelization = true)]
    public class PelvaTorCollection
    {
    }
}
