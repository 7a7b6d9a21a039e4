/*
 * Numbered message identifiers, with dummy first and last entries bracketing the real ones at 950
 * to 952.
 */
using System;

namespace QUALENIX.Prc.OdPrcModule
{
[Flags]
public enum OdPrcMessage
{
  sidPrcDummyFirstMessage = 949,
  sidPrcPmSavingTo = 950,
  sidPrcPmAuditing = 951,
  sidPrcPmLoadingPrcfile = 952,
  sidPrcDummyLastMessage = 953
}
}
