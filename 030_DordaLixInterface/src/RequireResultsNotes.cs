/*
 * Flags for which result outcomes require notes. Bits combine, so Passed | Failed is 3.
 */
using System;

namespace DordaLixInterface
{
    [Flags]
    public enum RequireResultsNotes
    {
        None = 0,
        Passed = 1,
        Failed = 2,
        Skipped = 4
    }
}
