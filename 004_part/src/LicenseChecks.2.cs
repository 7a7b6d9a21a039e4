internal static partial class LicenseChecks
{
    /// <summary>
    /// Whether EnsureLicensed logs an unavailable feature before it throws: logging follows the
    /// enabled switch of this class.
    /// </summary>
    private static bool ShouldLogUnavailable()
    {
        return IsEnabled();
    }
}
