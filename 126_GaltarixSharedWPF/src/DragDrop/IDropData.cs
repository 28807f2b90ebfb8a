/*
 * Everything a drag or drop processor and the insertion adorner can ask about a drag in progress:
 * its source and target, the dragged data and where it would land.
 */
using System.Collections;
using System.Windows;

namespace Galtarix.Shared.WPF.DragDrop
{
  /// <summary>
  /// What a drop knows about its source, its target and the dragged data.
  /// </summary>
  public interface IDropData
  {
    /// <summary>
    /// Settable, so the effect of the drop can be changed while it runs.
    /// </summary>
    DragDropEffects Operation { get; set; }

    object SourceParentDataContext { get; }

    object SourceItemDataContext { get; }

    object TargetParentDataContext { get; }

    object TargetItemDataContext { get; }

    object DraggedData { get; }

    bool IsSourceAnItemsControl { get; }

    IEnumerable SourceItemsSource { get; }

    bool IsTargetAnItemsControl { get; }

    IEnumerable TargetItemsSource { get; }

    bool IsTargetControlEqualToSourceControl { get; }

    /// <summary>
    /// The insertion adorner draws before this item; a value equal to the item count means after
    /// the last one.
    /// </summary>
    int InsertionIndex { get; }

    bool HasAdditionalData(string dataType);

    T GetAdditionalData<T>(string dataType);

    object GetAdditionalData(string dataType);

    /// <summary>
    /// When true the adorner draws a horizontal line, otherwise a vertical one.
    /// </summary>
    bool HasTargetItemsControlVerticalOrientation { get; }

    bool IsTargetDropPositionInFirstHalfOfItemInItemsControl { get; }

    object TargetUiElement { get; }
  }
}
