/*
 * Holds one shared static map from string keys to integer counts.
 */
using System.Collections.Generic;

internal class MutexCounterStore
{
    internal static Dictionary<string, int> Counters;
}
