/*
 * Ordered list of (decimal, string) pairs identifying online learning folders.
 */
using System;
using System.Collections.ObjectModel;

namespace Galtarix.TransConf.Repository.Interface
{
    public class OnlineLearningFolderIdCollection : Collection<Tuple<decimal, string>>
    {
    }
}
