/*
 * A two-member enum whose implicit values, 0 and 1, follow declaration order.
 */
namespace BriveVia
{
    using System;
    using System.Runtime.InteropServices;

    [Guid("785DEC91-5300-472A-925A-364F64D20A35")]
    public enum TypeOfDate
    {
        tdEnglish,
        tdFarsi
    }
}
