#region

using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using Galtarix.Cascade.XDoc;
using Galtarix.Transformation.Interfaces;

#endregion

namespace Galtarix.ProjectBuilder.UserControls
{
	/// <summary>
	/// List box of page thumbnails that pages with Left/Right, swallows Ctrl+left-click on items,
	/// and drives horizontal scroll bar visibility from the measured width.
	/// </summary>
	public class PageListBox : ListBox
	{
		private bool _scrollBarRemoved;
		private ScrollViewer _scrollViewer;
		private UIElement _hScrollBar;

		public PageListBox()
		{
			SelectionChanged += OnSelectionChanged;
			SizeChanged += OnSizeChanged;
			PreviewKeyDown += OnPreviewKeyDown;
			PreviewMouseDown += OnPreviewMouseDown;
		}

		protected double ScrollBarWidth { get; set; }
		protected bool SizeChangedSubscribed { get; set; }

		protected void OnSelectionChanged(object sender, SelectionChangedEventArgs selectionChangedEventArgs)
		{
			ScrollIntoView(SelectedItem);
		}

		/// <summary>
		/// Scroll bar visibility management
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="sizeChangedEventArgs"></param>
		protected void OnSizeChanged(object sender, SizeChangedEventArgs sizeChangedEventArgs)
		{
			///Subscribe to the scroll changed event - to act when stuff changes
			if ( !SizeChangedSubscribed )
			{
				// Subscribed once from the first size change, because the template's ScrollViewer
				// is only in the visual tree after layout; the ScrollViewer getter would fail
				// before that.
				ScrollViewer.ScrollChanged += ScrollViewerOnScrollChanged;
				SizeChangedSubscribed = true;
			}

			///Size change handling scroll bar visibility hack
			if ( ScrollViewer.HorizontalScrollBarVisibility != ScrollBarVisibility.Auto )
			{
				// ScrollBarWidth is the width below which the bar is needed; while it is still 0
				// no positive width qualifies, so the bar stays hidden.
				ScrollViewer.HorizontalScrollBarVisibility = ActualWidth <= ScrollBarWidth
					? ScrollBarVisibility.Visible
					: ScrollBarVisibility.Hidden;

				if ( HScrollBar != null && ScrollViewer.HorizontalScrollBarVisibility == ScrollBarVisibility.Visible )
				{
					// The bar stays in layout but turns invisible when the content fits, so the
					// viewport height does not jump.
					HScrollBar.Opacity = ScrollViewer.ExtentWidth <= ScrollViewer.ViewportWidth ? 0 : 1;
				}
			}
		}

		/// <summary>
		/// Handled in PreviewKeyDown so the arrows step SelectedIndex by one, ahead of the
		/// ListBox's own key navigation.
		/// </summary>
		private void OnPreviewKeyDown(object sender, KeyEventArgs keyEventArgs)
		{
			///Parse arrow key events
			if ( sender is PageListBox )
			{
				var listBox = sender as PageListBox;

				if ( keyEventArgs.Key.Equals(Key.Left) )
				{
					if ( listBox.SelectedIndex > 0 )
					{
						--listBox.SelectedIndex;
					}
				}
				else if ( keyEventArgs.Key.Equals(Key.Right) )
				{
					IPageInfo page = (IPageInfo)listBox.SelectedItem;
					ICscXDocInfo doc = page != null ? (ICscXDocInfo)page.OwnerDocument : null;

					// Right needs a selected page with an owner document; the bound is the
					// document's page count, not Items.Count.
					if ( doc != null && listBox.SelectedIndex < doc.PageCount - 1 )
					{
						++listBox.SelectedIndex;
					}
				}
			}
		}

		/// <summary>
		/// Cancels Ctrl+left-click on an item, so Ctrl cannot toggle or extend the selection;
		/// clicks outside an item container pass through.
		/// </summary>
		private void OnPreviewMouseDown(object sender, MouseButtonEventArgs mouseButtonEventArgs)
		{
			if ( !(sender is ListBox listBox) )
			{
				return;
			}

			if ( !(mouseButtonEventArgs.OriginalSource is DependencyObject original) )
			{
				return;
			}

			if ( !(ItemsControl.ContainerFromElement(listBox, original) is ListBoxItem container) )
			{
				return;
			}

			// Left and right Ctrl both count.
			bool ctrl_key = Keyboard.IsKeyDown(Key.LeftCtrl) || Keyboard.IsKeyDown(Key.RightCtrl);

			if ( mouseButtonEventArgs.ButtonState == MouseButtonState.Pressed && mouseButtonEventArgs.ChangedButton == MouseButton.Left && ctrl_key )
			{
				mouseButtonEventArgs.Handled = true;
			}
		}

		/// <summary>
		/// Custom scroll event handler, to make sure scroll bars re visible when they should
		/// Removes the horizontal scroll bar if it is not needed
		/// Kind of brutal, in testing environment it does its job.
		/// KG-7803
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="scrollChangedEventArgs"></param>
		private void ScrollViewerOnScrollChanged(object sender, ScrollChangedEventArgs scrollChangedEventArgs)
		{
			// ViewportHeightChange equal to ViewportHeight means the viewport went from 0 to its
			// height on first layout, not a scroll bar showing or hiding, so that case is ignored.
			double heightChange = scrollChangedEventArgs.ViewportHeightChange;

			// Runs only until ScrollBarWidth has been captured, as a non-zero value ends the
			// measuring.
			if ( heightChange != 0 && heightChange != scrollChangedEventArgs.ViewportHeight && ScrollBarWidth == 0 )
			{
				ScrollViewer.HorizontalScrollBarVisibility = ScrollBarVisibility.Visible;

				if ( heightChange > 0 )
				{
					// A taller viewport means the horizontal bar went away; this is remembered so
					// that when it comes back the width comes from the items.
					_scrollBarRemoved = true;
				}
				else
				{
					// A shorter viewport means the bar appeared, so the current width is where it
					// became needed.
					ScrollBarWidth = ActualWidth;

					//! In some cases GetZoomPanelWidth is called first when scroll bar is removed from PageListBox
					//! and GetZoomPanelWidth returns a bogus zero value
					//! THIS IS A DIRTY HACK: KG-7800, to fix it add width of all items to ScrollBarWidth
					if ( _scrollBarRemoved && heightChange < 0 )
					{
						var item = (ListBoxItem)ItemContainerGenerator.ContainerFromIndex(0);
						if ( item != null )
						{
							//! KG-7800, if there is a better way to determine width of a collapsed container go for it
							double itemWidth = item.ActualWidth + item.Padding.Left + item.Padding.Right;
							// Example: 12 items with a first container 80 wide plus 4 padding each
							// side give 12 × 88 = 1056. This treats all items as the first item's
							// width.
							ScrollBarWidth = itemWidth * Items.Count;
						}
					}
				}
			}
		}

		private ScrollViewer ScrollViewer
		{
			get
			{
				// Assumes the template's first child holds the ScrollViewer as its first child;
				// any other template breaks the cast.
				if ( _scrollViewer == null )
				{
					var border = VisualTreeHelper.GetChild(this, 0);
					_scrollViewer = (ScrollViewer)VisualTreeHelper.GetChild(border, 0);
				}

				return _scrollViewer;
			}
		}

		private UIElement HScrollBar
		{
			get
			{
				// Looked up by template part name; stays null in templates without that part, and
				// the retry repeats on every access.
				return _hScrollBar ?? (_hScrollBar = ScrollViewer.Template.FindName("PART_HorizontalScrollBar", ScrollViewer) as UIElement);
			}
		}
	}
}
