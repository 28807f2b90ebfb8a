/*
 * Kinds of item that can be merged, from classes and fields to scripts. The values are implicit
 * and start at zero with Class, so inserting or reordering members changes the numbers of the ones
 * that follow.
 */
using System.Collections.Generic;
using Galtarix.ProjectBuilder.Core.ViewModels.TotalAgility;

namespace Galtarix.ProjectBuilder.Core.ViewModels.TotalAgility.MergeableItems
{
    public enum MergeableItemType
    {
        Class,
        Field,
        FieldGroup,
        Locator,
        Dictionary,
        Database,
        RecognitionProfile,
        ImageCleanupProfile,
        TableModel,
        Formatter,
        ValidationMethod,
        TableHeaderPack,
        GlobalColumn,
        CountrySetting,
        Connection,
        ScriptVariable,
        Script
    }
}
