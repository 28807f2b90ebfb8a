/*
 * Per-document tallies: lifecycle flags, plus counts of pages deleted, replaced, created and moved
 * across the batch boundary.
 */
using System.Collections.Generic;

namespace Galtarix.Reporting.Integration
{
  interface IDocStats
  {
    bool IsDeleted { get; set; }
    bool IsCreated { get; set; }
    bool IsCompleted { get; set; }
    bool IsMovedIn { get; set; }
    bool IsMovedOut { get; set; }

    int PagesDeleted { get; set; }
    int PagesReplaced { get; set; }
    int PagesCreated { get; set; }
    int PagesMovedIntoBatch { get; set; }
    int PagesMovedOutOfBatch { get; set; }

    /// <summary>
    /// One set per key, so a row recorded twice counts once.
    /// </summary>
    IDictionary<string, HashSet<int>> DeletedFieldRows { get; set; }

  }
}
