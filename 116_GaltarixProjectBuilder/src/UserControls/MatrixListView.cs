/*
 * A WPF ListView that builds its GridView columns from an IDataMatrix and shows each cell by
 * column name, either through an indexer binding or through a wrapped template selector. Changes
 * to MatrixSource, View or CellTemplateSelector all lead to UpdateGridView. That method skips the
 * rebuild when the column names already match; otherwise it clears and regenerates the columns and
 * wires header-click sorting and resize clamping. Sorting finds the header controls lazily, caches
 * them by header text, draws a triangle adorner on the sorted header and installs a comparer on
 * the default collection view that reads each row as a dictionary. Column ActualWidth changes
 * raise ColumnWidthChanged and, once per rebuild, ColumnsGenerated.
 */
#region

using Galtarix.ProjectBuilder.Core.Classes.General;
using Galtarix.ProjectBuilder.Core.ViewModels.GeneralPurpose;
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Data;
using System.Windows.Documents;
using System.Windows.Media;

#endregion

namespace Galtarix.ProjectBuilder.UserControls
{
	public class MatrixListView : ListView
	{
		/// <summary>
		/// Cleared on every column rebuild and set once ColumnsGenerated has fired, so that event
		/// is raised once per rebuild.
		/// </summary>
		private bool _columnsGenerationNotified;
		/// <summary>
		/// Column currently sorted; Sort compares it with the clicked column to decide whether to
		/// flip direction.
		/// </summary>
		private GridViewColumn _curSortCol;
		/// <summary>
		/// Adorner drawn on the sorted header; its Direction is read back by the next Sort on the
		/// same column.
		/// </summary>
		private SortAdorner _curAdorner;

		/// <summary>
		/// Read only while columns are generated, together with FrozenColumns; changing it later
		/// triggers no rebuild.
		/// </summary>
		public static readonly DependencyProperty IsFrozenColumnContainerProperty =
			DependencyProperty.Register("IsFrozenColumnContainer", typeof( bool ), typeof( MatrixListView ), new UIPropertyMetadata(false));

		/// <summary>
		/// Number of leading columns that are hidden or kept, depending on IsFrozenColumnContainer.
		/// For example, with 5 columns and a value of 2, a frozen container shows columns 1–2 and
		/// the other list shows columns 3–5; the rest get width zero.
		/// </summary>
		public static readonly DependencyProperty FrozenColumnsProperty =
			DependencyProperty.Register("FrozenColumns", typeof( int ), typeof( MatrixListView ), new UIPropertyMetadata(0));

		/// <summary>
		/// Its change callback feeds the new matrix into UpdateGridView, which also makes the
		/// matrix the ItemsSource.
		/// </summary>
		public static readonly DependencyProperty MatrixSourceProperty =
			DependencyProperty.Register("MatrixSource",
				typeof( IDataMatrix ),
				typeof( MatrixListView ),
				new FrameworkPropertyMetadata(null, OnMatrixSourceChanged));

		public static readonly DependencyProperty CellTemplateSelectorProperty =
			DependencyProperty.Register("CellTemplateSelector",
				typeof( DataTemplateSelector ),
				typeof( MatrixListView ),
				new FrameworkPropertyMetadata(null, OnCellTemplateSelectorChanged));
		
		/// <summary>
		/// Maps header text to the realized GridViewColumnHeader. It is null until the first sort
		/// and reset on each rebuild, because the header controls are recreated.
		/// </summary>
		Dictionary<string, GridViewColumnHeader> _headers;

		static MatrixListView()
		{
			// A new View must be regenerated from the current matrix, so the View metadata is
			// overridden with a change callback.
			ViewProperty.OverrideMetadata(typeof( MatrixListView ), new PropertyMetadata(OnViewPropertyChanged));
		}

		public event EventHandler<EventArgs> ColumnWidthChanged;
		public event EventHandler<EventArgs> ColumnsGenerated;
		public event EventHandler<ColumnClickArgs> ColumnClicked;

		public void SetSelected(IEnumerable items)
		{
			// Exposes the protected SetSelectedItems publicly.
			SetSelectedItems(items);
		}

		public void SortOnColumnIndex(int index)
		{
			if ( !( View is GridView ) )
			{
				return;
			}

			AdornerLayer layer = null;

			if ( _headers != null )
			{
				// Only runs when headers have been found, since RemoveColumnAdorner indexes
				// _headers for the current sort column.
				RemoveColumnAdorner(ref layer);
			}

			// An index outside the column collection throws from the Columns indexer.
			GridViewColumn col = ( View as GridView ).Columns[index];

			Sort(col);
		}

		/// <summary>
		/// Receives every routed Click inside the list; only clicks on headers that belong to a
		/// column start a sort.
		/// </summary>
		private void SortClick(object sender, RoutedEventArgs e)
		{
			GridViewColumnHeader header = e.OriginalSource as GridViewColumnHeader;

			if ( header == null || header.Column == null )
			{
				return;
			}

			Sort(header.Column);
		}

		/// <summary>
		/// Direction handling: the first click on a column sorts ascending, and a second click
		/// flips it to descending. A third click returns to ascending, because the stored direction
		/// is no longer Ascending. Clicking another column always starts ascending.
		/// </summary>
		private void Sort(GridViewColumn column)
		{
			if ( column == null )
			{
				return;
			}

			// Handlers get the column's index and may set Cancel to stop the sort before any
			// adorner or order changes.
			if ( ColumnClicked != null )
			{
				if ( View is GridView )
				{
					ColumnClickArgs args = new ColumnClickArgs { ColumnIndex = ( View as GridView ).Columns.IndexOf(column) };
					ColumnClicked.Invoke(column, args);
					if ( args.Cancel )
					{
						return;
					}
				}
			}

			string header = column.Header as string;

			// Header controls exist only once realized, so the cache is rebuilt when the header is
			// missing.
			if ( _headers == null || !_headers.ContainsKey(header) )
			{
				FindTheHeaders();
			}

			// If the header still is not in the visual tree, the sort is abandoned without
			// changing anything.
			if ( _headers == null || !_headers.ContainsKey(header) )
			{
				return;
			}

			AdornerLayer layer = null;

			RemoveColumnAdorner(ref layer);

			ListSortDirection dir = ListSortDirection.Ascending;

			if ( Equals(_curSortCol, column) && _curAdorner.Direction == dir )
			{
				dir = ListSortDirection.Descending;
			}

			_curSortCol = column;
			_curAdorner = new SortAdorner(_headers[(string)_curSortCol.Header], dir);
			// The layer returned by RemoveColumnAdorner is reused; on a first sort it is null and
			// is fetched from the new header.
			if ( layer == null )
			{
				layer = AdornerLayer.GetAdornerLayer(_headers[(string)_curSortCol.Header]);
			}
			if ( layer != null )
			{
				layer.Add(_curAdorner);
			}

			// Casts the default view of ItemsSource to ListCollectionView. The header text becomes
			// the row key that the comparer reads.
			ListCollectionView view = (ListCollectionView)CollectionViewSource.GetDefaultView(GetValue(ItemsSourceProperty));

			view.CustomSort = new SortComparable(header, ( dir == ListSortDirection.Descending ));
		}

		/// <summary>
		/// Removes the current adorner, plus any other adorners on the same header element, and
		/// repaints the header so the old arrow disappears. The layer found is handed back through
		/// ref for Sort to reuse.
		/// </summary>
		private void RemoveColumnAdorner(ref AdornerLayer layer)
		{
			if ( _curSortCol != null )
			{
				layer = AdornerLayer.GetAdornerLayer(_headers[(string)_curSortCol.Header]);
				if ( layer != null )
				{
					layer.Remove(_curAdorner);
					var adorners = layer.GetAdorners(_curAdorner.AdornedElement);
					if ( adorners != null )
					{
						for ( int index = 0; index < adorners.Length; index++ )
						{
							layer.Remove(adorners[index]);
						}
					}
				}

				_curAdorner.AdornedElement.InvalidateVisual();
			}
		}

		/// <summary>
		/// Called during header resize drags (registered with handledEventsToo). A column found in
		/// the matrix is kept at least at its MinWidth. A string header with no matching matrix
		/// column is set to 20 on every drag. In every other case, a width below 20 is raised to
		/// 20.
		/// </summary>
		private void Thumb_DragDelta(object sender, DragDeltaEventArgs e)
		{
			Thumb thumb = e.OriginalSource as Thumb;
			if ( thumb != null )
			{
				GridViewColumnHeader header = thumb.TemplatedParent as GridViewColumnHeader;
				if ( header != null && header.Column != null && header.Column.Header is string && MatrixSource != null && MatrixSource.Count > 0 )
				{
					MatrixColumn matrixColumn = MatrixSource.Columns.FirstOrDefault(c => header.Column.Header.ToString() == c.Name);

					if ( matrixColumn == null )
					{
						header.Column.Width = 20;
					}
					else if ( header.Column.ActualWidth < matrixColumn.MinWidth )
					{
						header.Column.Width = matrixColumn.MinWidth;
					}
				}
				else if ( header != null && header.Column.ActualWidth < 20 )
				{
					header.Column.Width = 20;
				}
			}
		}

		#region Static helpers

		/// <summary>
		/// Passed to ColumnClicked; Cancel set by a handler makes Sort return immediately.
		/// </summary>
		public class ColumnClickArgs : EventArgs
		{
			public bool Cancel
			{
				get; set;
			}

			public int ColumnIndex
			{
				get; set;
			}
		}

		/// <summary>
		/// Orders rows by the value stored under the column key, with the sign flipped for
		/// descending. For example, 3 against 5 gives a negative result, or a positive one when
		/// inverted. Rows that are not dictionaries, or values that are not IComparable, throw
		/// ArgumentException. Values of differing runtime types compare as equal.
		/// </summary>
		public class SortComparable : IComparer
		{
			private string _key;
			private bool _invert;

			public SortComparable(string key, bool invert)
			{
				_key = key;
				_invert = invert;
			}

			#region IComparer Members

			public int Compare(object x, object y)
			{
				if ( !( x is IDictionary ) || !( y is IDictionary ) )
				{
					throw new ArgumentException("Sort must be done on IDataMatrix");
				}

				IComparable cx = ( x as IDictionary )[_key] as IComparable;
				IComparable cy = ( y as IDictionary )[_key] as IComparable;

				if ( cx == null || cy == null )
				{
					throw new ArgumentException("Sort must be done on IComparable elements in IDataMatrix");
				}

				if ( cx.GetType() != cy.GetType() )
				{
					return 0;
				}

				int res = cx.CompareTo(cy);
				if ( _invert )
				{
					res *= -1;
				}

				return res;
			}

			#endregion
		}

		/// <summary>
		/// Draws a 10×5 triangle pointing up for ascending and down for descending. It sits 15 px
		/// from the header's right edge and is centred vertically; for a 120×30 header it is
		/// translated to (105, 12.5). Headers narrower than 20 px get no arrow.
		/// </summary>
		public class SortAdorner : Adorner
		{
			private static readonly Geometry _AscGeometry = Geometry.Parse("M 0,5 L 10,5 L 5,0 Z");
			private static readonly Geometry _DescGeometry = Geometry.Parse("M 0,0 L 10,0 L 5,5 Z");

			public ListSortDirection Direction { get; private set; }

			public SortAdorner(UIElement element, ListSortDirection dir) : base(element)
			{
				Direction = dir;
			}

			protected override void OnRender(DrawingContext drawingContext)
			{
				base.OnRender(drawingContext);

				if ( AdornedElement.RenderSize.Width < 20 )
				{
					return;
				}

				drawingContext.PushTransform(new TranslateTransform(AdornedElement.RenderSize.Width - 15, ( AdornedElement.RenderSize.Height - 5 ) / 2));
				drawingContext.DrawGeometry(SystemColors.ControlDarkBrush, null, Direction == ListSortDirection.Ascending ? _AscGeometry : _DescGeometry);
				drawingContext.Pop();
			}
		}

		/// <summary>
		/// Lets a cell-level selector pick templates. It hands the wrapped selector the row's value
		/// under this column instead of the whole row, then puts that value into the enclosing
		/// ContentPresenter so the chosen template binds to the cell. The last dictionary item seen
		/// is remembered and reused for later non-dictionary items. The method returns null until a
		/// row has been seen, and looks up the column name trimmed.
		/// </summary>
		public class DataMatrixCellTemplateSelectorWrapper : DataTemplateSelector
		{
			private readonly DataTemplateSelector _ActualSelector;
			private readonly string _ColumnName;
			private IDictionary _OriginalRow;

			public DataMatrixCellTemplateSelectorWrapper(DataTemplateSelector actualSelector, string columnName)
			{
				_ActualSelector = actualSelector;
				_ColumnName = columnName;
			}

			public override DataTemplate SelectTemplate(object item, DependencyObject container)
			{
				if ( item is IDictionary )
				{
					_OriginalRow = item as IDictionary;
				}

				if ( _OriginalRow == null )
				{
					return null;
				}

				var cellContent = _OriginalRow[_ColumnName.Trim()];
				var template = _ActualSelector.SelectTemplate(cellContent, container);
				var contentPresenter = GetFirstParentForChild<ContentPresenter>(container);

				if ( contentPresenter != null )
				{
					contentPresenter.Content = cellContent;
				}

				return template;
			}

			/// <summary>
			/// Walks up the visual tree, starting with the child itself, and returns the first
			/// element of type T, or null at the root.
			/// </summary>
			public static T GetFirstParentForChild<T>(DependencyObject child) where T : class
			{
				if ( child == null )
				{
					return null;
				}
				T castedChild = child as T;
				return castedChild ?? GetFirstParentForChild<T>(VisualTreeHelper.GetParent(child));
			}
		}

		#endregion

		#region Dependency properties

		private static void OnViewPropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			UpdateGridView(d as MatrixListView, (IDataMatrix)d.GetValue(MatrixSourceProperty));
		}

		public bool IsFrozenColumnContainer
		{
			get { return (bool)GetValue(IsFrozenColumnContainerProperty); }
			set { SetValue(IsFrozenColumnContainerProperty, value); }
		}

		public int FrozenColumns
		{
			get { return (int)GetValue(FrozenColumnsProperty); }
			set { SetValue(FrozenColumnsProperty, value); }
		}

		public IDataMatrix MatrixSource
		{
			get { return (IDataMatrix)GetValue(MatrixSourceProperty); }
			set { SetValue(MatrixSourceProperty, value); }
		}

		private static void OnMatrixSourceChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			MatrixListView listView = d as MatrixListView;
			IDataMatrix dataMatrix = e.NewValue as IDataMatrix;
			UpdateGridView(listView, dataMatrix);
		}

		public DataTemplateSelector CellTemplateSelector
		{
			get { return (DataTemplateSelector)GetValue(CellTemplateSelectorProperty); }
			set { SetValue(CellTemplateSelectorProperty, value); }
		}

		/// <summary>
		/// UpdateGridView may skip the rebuild when names match, so templates are reapplied here on
		/// the existing columns.
		/// </summary>
		private static void OnCellTemplateSelectorChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			if ( d is MatrixListView listView )
			{
				UpdateGridView(listView, listView.MatrixSource);
				if ( listView.View is GridView view && listView.MatrixSource != null )
				{
					foreach ( GridViewColumn column in view.Columns )
					{
						SetCellTemplate(listView, column, column.Header as string);
					}
				}
			}
		}

		/// <summary>
		/// Does nothing unless the list has a GridView and the matrix is non-null. Equal column
		/// counts with matching names in the same order keep the existing columns and only clear
		/// the sort adorner and sort state. Any other difference removes all columns and creates
		/// one column per matrix column, in matrix order.
		/// </summary>
		private static void UpdateGridView(MatrixListView listView, IDataMatrix dataMatrix)
		{
			if ( listView == null || listView.View == null || !( listView.View is GridView ) || dataMatrix == null )
			{
				return;
			}

			listView.ItemsSource = dataMatrix;

			GridView view = listView.View as GridView;

			//! Do not regenerate the grid view if nothing will change
			if ( dataMatrix.Columns.Count == view.Columns.Count )
			{
				bool changed = true;
				for ( int i = 0; i < dataMatrix.Columns.Count; i++ )
				{
					if ( (string)view.Columns[i].Header != dataMatrix.Columns[i].Name )
					{
						changed = false;
					}
				}

				if ( changed )
				{
					if ( listView._curSortCol != null && listView._headers != null )
					{
						AdornerLayer layer = AdornerLayer.GetAdornerLayer(listView._headers[(string)listView._curSortCol.Header]);
						if ( layer != null )
						{
							layer.Remove(listView._curAdorner);
						}

						listView._curAdorner = null;
						listView._curSortCol = null;
					}

					return;
				}
			}

			//! If the matrix columns are different count or they have different names, regenerate them
			listView._columnsGenerationNotified = false;
			listView._headers = null;
			// Unsubscribes from the old columns so they stop raising width events into this list.
			foreach ( GridViewColumn col in view.Columns )
			{
				( (INotifyPropertyChanged)col ).PropertyChanged -= listView.OnColumnPropertyChanged;
			}
			listView._curSortCol = null;
			view.Columns.Clear();

			//! Install the headers click event
			listView.RemoveHandler(ButtonBase.ClickEvent, new RoutedEventHandler(listView.SortClick));
			// The handler is removed just before it is added, so rebuilds leave a single SortClick
			// handler.
			listView.AddHandler(ButtonBase.ClickEvent, new RoutedEventHandler(listView.SortClick));

			//! Install custom column resize event
			listView.AddHandler(Thumb.DragDeltaEvent, new DragDeltaEventHandler(listView.Thumb_DragDelta), true);

			// Incremented before the frozen checks, so it counts columns from 1.
			int columnIndex = 0;

			foreach ( MatrixColumn matrixColumn in dataMatrix.Columns )
			{
				var column = new GridViewColumn { Header = matrixColumn.Name, HeaderTemplate = view.ColumnHeaderTemplate };
				columnIndex++;

				if ( listView.IsFrozenColumnContainer )
				{
					if ( columnIndex > listView.FrozenColumns )
					{
						column.Width = 0;
					}
				}
				else
				{
					if ( columnIndex <= listView.FrozenColumns )
					{
						column.Width = 0;
					}
				}

				((INotifyPropertyChanged)column).PropertyChanged += listView.OnColumnPropertyChanged;

				SetCellTemplate(listView, column, matrixColumn.Name);

				view.Columns.Add(column);
			}

			// A matrix with exactly one row selects that row.
			if ( dataMatrix.Count == 1 )
			{
				listView.SelectedIndex = 0;
			}
		}

		/// <summary>
		/// Shows the column's cells through the list's template selector, or, without one, binds
		/// them to the matrix column of that name.
		/// </summary>
		private static void SetCellTemplate(MatrixListView listView, GridViewColumn column, string name)
		{
			// GridViewColumn uses DisplayMemberBinding ahead of any cell template, so the binding
			// is cleared when a selector is used and the selector is cleared otherwise.
			if ( listView.CellTemplateSelector != null )
			{
				column.DisplayMemberBinding = null;
				column.CellTemplateSelector = new DataMatrixCellTemplateSelectorWrapper(listView.CellTemplateSelector, name);
			}
			else
			{
				column.CellTemplateSelector = null;
				//! Default binding on the column name
				column.DisplayMemberBinding = new Binding($"[{name}]");
			}
		}
		
		/// <summary>
		/// Collects every GridViewColumnHeader under this list and keys it by its column's header
		/// text. Headers without a column are skipped. Two columns with the same header text make
		/// Add throw.
		/// </summary>
		private void FindTheHeaders()
		{
			List<Visual> elementList = new List<Visual>();
			FindAllElements2(typeof(GridViewColumnHeader), this, elementList);

			_headers = new Dictionary<string, GridViewColumnHeader>();

			foreach ( var obj in elementList )
			{
				GridViewColumnHeader header = obj as GridViewColumnHeader;
				if ( header.Column != null )
				{
					string headerKey = header.Column.Header as string;
					_headers.Add(headerKey, header);
				}
			}
		}

		/// <summary>
		/// Matches the exact runtime type only and does not search inside a matched element.
		/// </summary>
		private void FindAllElements2(Type T, Visual root, List<Visual> elementList)
		{
			if ( root == null )
			{
				return;
			}

			if ( T == root.GetType() )
			{
				elementList.Add(root);
				return;
			}

			for ( int i = 0; i < VisualTreeHelper.GetChildrenCount(root); ++i )
			{
				var childVisual = VisualTreeHelper.GetChild(root, i) as Visual;
				FindAllElements2(T, childVisual, elementList);
			}
		}

		private void OnColumnPropertyChanged(object sender, PropertyChangedEventArgs e)
		{
			if ( e.PropertyName == "ActualWidth" )
			{
				// The first ActualWidth change on the last column not given width zero marks the
				// generation as done, and this fires only once per rebuild.
				if ( View is GridView view && view.Columns.Count > 0 && ReferenceEquals(view.Columns.LastOrDefault(c => c.Width != 0), sender) && !_columnsGenerationNotified )
				{
					_columnsGenerationNotified = true;
					ColumnsGenerated?.Invoke(this, new EventArgs());
				}

				// Raised for every ActualWidth change on any generated column, with the column as
				// sender.
				ColumnWidthChanged?.Invoke(sender, new EventArgs());
			}
		}

		#endregion
	}

	/// <summary>
	/// Picks a resource template, found from the enclosing MatrixListView, by the IIndirectProperty
	/// type of the cell value. Items of any other kind, which make the cast throw, and unlisted
	/// types fall back to "UnknownTemplate". It returns null only outside a MatrixListView.
	/// </summary>
	public class MatrixTemplateSelector : DataTemplateSelector
	{
		#region Public Methods

		public static T GetFirstParentForChild<T>(DependencyObject child) where T : class
		{
			if ( child == null )
			{
				return null;
			}
			T castedChild = child as T;
			return castedChild ?? GetFirstParentForChild<T>(VisualTreeHelper.GetParent(child));
		}

		public override DataTemplate SelectTemplate(object item, DependencyObject container)
		{
			MatrixListView listView = GetFirstParentForChild<MatrixListView>(container);
			if ( listView == null )
			{
				return null;
			}

			string templateKey = "UnknownTemplate";
			try
			{
				IIndirectProperty property = (IIndirectProperty)item;

				switch ( property.Type )
				{
					case PropertyTypes.String:	templateKey = "TextBoxTemplate";	break;
					case PropertyTypes.Bool:	templateKey = "CheckBoxTemplate";	break;
					case PropertyTypes.Combo:	templateKey = "ComboBoxTemplate";	break;
					case PropertyTypes.Slider:	templateKey = "SliderTemplate";		break;
				}
			}
			catch { }

			return (DataTemplate)listView.FindResource(templateKey);
		}
		#endregion
	}
}
