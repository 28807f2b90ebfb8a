/*
 * Describes one drop step for the processors: the data contexts and items sources of source and
 * target, where the drop falls, and an optional data object for extra formats. Every value comes
 * from the constructor, and only Operation can change afterwards.
 */
using System.Collections;
using System.Windows;

namespace Galtarix.Shared.WPF.DragDrop
{
  public class DropData : IDropData
  {
    private readonly bool _isSourceAnItemsControl;
    private readonly IEnumerable _sourceItemsSource;
    private readonly IEnumerable _targetItemsSource;
    private readonly bool _isTargetAnItemsControl;
    private readonly bool _isTargetControlEqualToSourceControl;
    private readonly IDataObject _additionalData;
    private readonly bool _hasTargetItemsControlVerticalOrientation;
    private readonly bool _isTargetDropPositionInFirstHalfOfItemInItemsControl;
    private readonly object _sourceParentDataContext;
    private readonly object _sourceItemDataContext;
    private readonly object _targetParentDataContext;
    private readonly object _targetItemDataContext;
    /// <summary>
    /// -1 marks an unknown insertion position. The constructor overwrites it with its argument,
    /// whose default is also -1.
    /// </summary>
    private readonly int _insertionIndex = -1;
    private readonly object m_TargetUiElement;

    /// <summary>
    /// Only the first seven arguments are required. The flags default to false and the collections
    /// and extra data to null, so a target outside any items control needs none of them.
    /// </summary>
    public DropData(DragDropEffects operation,
      object targetUiElement,
      object sourceParentDataContext,
      object sourceItemDataContext,
      object targetParentDataContext,
      object targetItemDataContext,
      object draggedData,
      int insertionIndex = -1,
      bool isSourceAnItemsControl = false,
      IEnumerable sourceItemsSource = null,
      bool isTargetAnItemsControl = false,
      IEnumerable targetItemsSource = null,
      bool isTargetControlEqualToSourceControl = false,
      IDataObject additionalData = null,
      bool hasTargetItemsControlVerticalOrientation = false,
      bool isTargetDropPositionInFirstHalfOfItemInItemsControl = false)
    {
      Operation = operation;
      DraggedData = draggedData;
      m_TargetUiElement = targetUiElement;
      _sourceItemsSource = sourceItemsSource;
      _targetItemsSource = targetItemsSource;
      _additionalData = additionalData;
      _isTargetControlEqualToSourceControl = isTargetControlEqualToSourceControl;
      _isTargetAnItemsControl = isTargetAnItemsControl;
      _isSourceAnItemsControl = isSourceAnItemsControl;
      _insertionIndex = insertionIndex;
      _sourceParentDataContext = sourceParentDataContext;
      _sourceItemDataContext = sourceItemDataContext;
      _targetItemDataContext = targetItemDataContext;
      _targetParentDataContext = targetParentDataContext;
      _isTargetDropPositionInFirstHalfOfItemInItemsControl = isTargetDropPositionInFirstHalfOfItemInItemsControl;
      _hasTargetItemsControlVerticalOrientation = hasTargetItemsControlVerticalOrientation;
    }

    /// <summary>
    /// This is the only settable value. DropProcessor reads it to choose between the move and copy
    /// messages, and to decide whether Drop removes items from the source.
    /// </summary>
    public DragDropEffects Operation { get; set; }

    /// <summary>
    /// Source and target each have a container context and an item context. DropProcessor names the
    /// target by the item context and falls back to the container.
    /// </summary>
    public object SourceParentDataContext
    {
      get
      {
        return _sourceParentDataContext;
      }
    }

    public object SourceItemDataContext
    {
      get
      {
        return _sourceItemDataContext;
      }
    }

    public object TargetParentDataContext
    {
      get
      {
        return _targetParentDataContext;
      }
    }

    public object TargetItemDataContext
    {
      get
      {
        return _targetItemDataContext;
      }
    }

    public object DraggedData { get; private set; }

    public bool IsSourceAnItemsControl
    {
      get
      {
        return _isSourceAnItemsControl;
      }
    }

    public IEnumerable SourceItemsSource
    {
      get
      {
        return _sourceItemsSource;
      }
    }

    public bool IsTargetAnItemsControl
    {
      get
      {
        return _isTargetAnItemsControl;
      }
    }

    public IEnumerable TargetItemsSource
    {
      get
      {
        return _targetItemsSource;
      }
    }

    public bool IsTargetControlEqualToSourceControl
    {
      get
      {
        return _isTargetControlEqualToSourceControl;
      }
    }

    /// <summary>
    /// Drop inserts into the target list at this index. It is -1 when the constructor was given
    /// none.
    /// </summary>
    public int InsertionIndex
    {
      get
      {
        return _insertionIndex;
      }
    }

    /// <summary>
    /// Without extra data every format reports absent.
    /// </summary>
    public bool HasAdditionalData(string dataType)
    {
      if (_additionalData == null)
      {
        return false;
      }

      return _additionalData.GetDataPresent(dataType);
    }

    /// <summary>
    /// Returns default(T) when there is no extra data. Otherwise it asks the data object for the
    /// format with autoconvert enabled and casts the result to T.
    /// </summary>
    public T GetAdditionalData<T>(string dataType)
    {
      if (_additionalData == null)
      {
        return default(T);
      }

      return (T)_additionalData.GetData(dataType, true);
    }

    /// <summary>
    /// Same lookup without a cast and without the autoconvert argument; null when no extra data was
    /// given.
    /// </summary>
    public object GetAdditionalData(string dataType)
    {
      if (_additionalData == null)
      {
        return null;
      }

      return _additionalData.GetData(dataType);
    }

    /// <summary>
    /// The orientation and first-half flags are stored as given; nothing here computes them.
    /// </summary>
    public bool HasTargetItemsControlVerticalOrientation
    {
      get
      {
        return _hasTargetItemsControlVerticalOrientation;
      }
    }

    public bool IsTargetDropPositionInFirstHalfOfItemInItemsControl
    {
      get
      {
        return _isTargetDropPositionInFirstHalfOfItemInItemsControl;
      }
    }
    /// <summary>
    /// Kept as object; DropAdorner casts it to UIElement when it adorns the target.
    /// </summary>
    public object TargetUiElement
    {
      get
      {
        return m_TargetUiElement;
      }
    }
  }
}
