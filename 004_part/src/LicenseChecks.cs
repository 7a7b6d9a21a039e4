/*
 * Gates features by product edition: EnsureLicensed throws NotAvailableException when
 * IsLevelAvailable rejects the requested level, and it may log the failure first. The level three
 * and four helpers expose the same check as booleans.
 */
using System;
using devDept;
using devDept.Diagnostic;

internal static partial class LicenseChecks
{
    private static readonly bool enabled = true;
    private static readonly bool disabled = false;

    internal static bool IsEnabled()
    {
        return enabled;
    }

    internal static bool IsDisabled()
    {
        return disabled;
    }

    internal static void EnsureLicensed(byte level, object feature)
    {
        if (!IsLevelAvailable(level))
        {
            NotAvailableException exception = new NotAvailableException();
            if (ShouldLogUnavailable())
            {
                Logger.Instance.Error(string.Format(StringLookup.GetString(1501281908), exception.Message, feature.GetType().Name, LicenseManager.ProductEdition), null, Array.Empty<object>());
            }
            throw exception;
        }
    }

    /// <summary>
    /// A level of 0, or an edition of 1 or lower, always passes. Otherwise the edition must be at
    /// least the level, so edition 3 rejects level 4 but accepts level 3. Edition 2 passes every
    /// level while the logger stack is non-empty.
    /// </summary>
    private static bool IsLevelAvailable(byte level)
    {
        int edition = (int)LicenseManager.ProductEdition;
        if (edition == 2 && !Logger.Instance.stack.IsEmpty)
        {
            return true;
        }
        if (level != 0 && edition > 1 && edition < level)
        {
            return false;
        }
        return true;
    }

    internal static bool CanUseLevelThree()
    {
        return IsLevelAvailable(3);
    }

    internal static bool CanUseLevelFour()
    {
        return IsLevelAvailable(4);
    }
}
