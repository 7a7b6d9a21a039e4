/*
 * Builds license notice text once from looked-up strings. The notice is five lines joined by
 * newlines with no trailing newline, plus a variant that adds one leading line.
 */
using System;

internal static class LicenseMessages
{
    public static string LicenseText = string.Concat(new string[]
    {
        StringLookup.GetString(1501273779), Environment.NewLine,
        StringLookup.GetString(1501273826), Environment.NewLine,
        StringLookup.GetString(1501273617), Environment.NewLine,
        StringLookup.GetString(1501273692), Environment.NewLine,
        StringLookup.GetString(1501273988)
    });

    /// <summary>
    /// Static initializers run in textual order, so LicenseText is already built when it is read
    /// here.
    /// </summary>
    public static string FullLicenseText = string.Concat(StringLookup.GetString(1501274007), Environment.NewLine, LicenseText);

    public static string FormatText(string format, object[] args)
    {
        return string.Format(format, args);
    }
}
