/*
 * Serves as the document pane's code-behind and as the dialog service for document sets: the
 * service methods show modal dialogs owned by the main window and return what the user chose, or
 * null on cancel. Three viewers (batch, flat, page) are bound to the selected subset of the active
 * document set when their IsIn*View property turns true, and their bindings are cleared when it
 * turns false. Two item-generator handlers on DocSetListBox share _scrollOnItem, so that an item
 * selected during a Move is scrolled to once its containers exist. The remaining handlers drive
 * the assign-class filter's focus and keys, and commit through the DocSetManagementViewModel held
 * in DataContext.
 */
#region Using directives
#region FXCop generated using directives
using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Data;
using System.Windows.Input;
using System.Windows.Interop;
using System.Windows.Media;
using System.Windows.Threading;
using Galtarix.Cascade.Project;
using Galtarix.Mailroom.BatchEditing;
using Galtarix.Memphis.Forms;
using Galtarix.ProjectBuilder.Core;
using Galtarix.ProjectBuilder.Core.ProjectTree;
using Galtarix.ProjectBuilder.Core.ViewModels;
using Galtarix.ProjectBuilder.Core.ViewModels.Documents;
using Galtarix.ProjectBuilder.Core.ViewModels.Documents.Interfaces;
using Galtarix.ProjectBuilder.Core.ViewModels.TestSetImport;
using Galtarix.ProjectBuilder.DocumentSetUI;
using Galtarix.ProjectBuilder.Core.Services;
using Galtarix.ProjectBuilder.Legacy;
using Galtarix.ProjectExtension.Forms;
using Galtarix.Recognizer;
using Galtarix.Shared.WPF.Classes;
using Galtarix.Transformation;
using Galtarix.Transformation.UI.Interfaces;
using Galtarix.Transformation.UI.ViewModel;
using Microsoft.VisualBasic;
using Point = System.Windows.Point;
using Image = System.Windows.Controls.Image;
#endregion

#endregion
using Rectangle = System.Windows.Shapes.Rectangle;

namespace Galtarix.ProjectBuilder.Panes.Documents
{
	/// <summary>
	///   Interaction logic for DocumentsControl.xaml
	/// </summary>
	public partial class DocumentsControl : IDocumentSetDialogService
	{
		#region Private Fields

		/// <summary>
		/// Pending scroll target shared by the generator handlers.
		/// ItemContainerGeneratorOnItemsChanged sets it to the selected item on a Move and to null
		/// on any other change; the deferred callback in ItemContainerGeneratorOnStatusChanged
		/// reads it once and clears it.
		/// </summary>
		private object _scrollOnItem;
		#endregion

		#region IDocumentSetDialogService Members

		/// <summary>
		/// Builds the import view model from this control's DataContext and shows
		/// OpenCreateDocSetDialog modally. It returns the dialog's DocSet only when the result is
		/// true; otherwise it returns null and leaves inputMruPaths untouched.
		/// </summary>
		Transformation.Interfaces.IDocumentSet IDocumentSetDialogService.
			OpenDocumentSet(List<string> inputMruPaths, List<string> usedDocSetPaths, bool allowClassCreation, bool allowFolderCreation)
		{
			// The as-cast yields null when DataContext holds another type, and that null is passed
			// straight into TestSetImportViewModel.
			DocSetManagementViewModel docSetManagementViewModel = DataContext as DocSetManagementViewModel;
			var testSetImportVM =
				new TestSetImportViewModel(docSetManagementViewModel)
				{
					IsCreateClassAllowed = allowClassCreation,
					IsCreateFoldersAllowed = allowFolderCreation
				};

			var docCreation = new OpenCreateDocSetDialog(inputMruPaths, usedDocSetPaths)
			{
				Owner = (ServiceLocator.GetService<IMainView>()).GetWindow() as Window,
				DataContext = testSetImportVM
			};

			bool? result = docCreation.ShowDialog();
			// ShowDialog returns bool?, and both false and null take this branch, so the caller
			// cannot tell a cancel from a plain close.
			if (result != true)
			{
				return null;
			}

			// The caller's list is refilled in place rather than replaced, so any reference the
			// caller already holds sees the dialog's new MRU paths.
			inputMruPaths.Clear();
			inputMruPaths.AddRange(docCreation.MRUPaths);

			return docCreation.DocSet;
		}

		/// <summary>
		/// Shows the split dialog modally and ignores its result; any changes travel through
		/// inputDocSetVm or the dialog itself.
		/// </summary>
		void IDocumentSetDialogService.SplitDocumentSet(IDocumentSetViewModel inputDocSetVm)
		{
			var splitDocSet = new SplitDocumentSetDialog(inputDocSetVm)
			{
				Owner = (ServiceLocator.GetService<IMainView>()).GetWindow() as Window
			};

			splitDocSet.ShowDialog();
		}

		/// <summary>
		///   Runs the Configure Script Events Dialog.
		/// </summary>
		void IDocumentSetDialogService.ConfigureRuntimeScriptEvents(ISharedViewModel SharedVM)
		{
			var dlgScriptEvents = new dlgScriptEvents();
			// This is a direct cast, so it throws if GetWindow returns something other than a
			// Window, unlike the as-casts used for Owner in the other dialog methods.
			var mainWindow = (Window) (ServiceLocator.GetService<IMainView>()).GetWindow();
			Galtarix.Shared.WPF.Tools.SetOwner(dlgScriptEvents, mainWindow);
			// SharedVM.CurrentProject must be non-null here, because its CscProject is read before
			// the dialog is shown.
			dlgScriptEvents.ShowDialog(null, SharedVM.CurrentProject.CscProject, modMain.m_IOEM);
		}

		/// <summary>
		/// Returns null when the field chooser is cancelled. Otherwise it returns one ColumnDetail
		/// for each renderer whose Show is true, in FieldRenderers order, and an empty list when
		/// none are shown.
		/// </summary>
		public List<ColumnDetail> ShowDetailsDialog(CscProject prj)
		{
			FieldChooser fc = FieldChooser.Create(prj);
			if (!fc.ShowDialog(new Shared.WPF.MetaWindowWPF(ServiceLocator.GetService<IMainView>() as Window)))
			{
				return null;
			}
			var details = new List<ColumnDetail>();
			foreach (var fr in fc.FieldRenderers)
			{
				if (fr.Show)
				{
					// Text is the fallback, so any Validation.ColumnType other than Date, Numeric
					// or DateNumeric maps to Text.
					var type = ColumnDetail.ColumnType.Text;
					switch (fr.Type)
					{
						case Galtarix.Validation.ColumnType.Date:
							type = ColumnDetail.ColumnType.Date;
							break;
						case Galtarix.Validation.ColumnType.Numeric:
							type = ColumnDetail.ColumnType.Numeric;
							break;
						case Galtarix.Validation.ColumnType.DateNumeric:
							type = ColumnDetail.ColumnType.DateNumeric;
							break;
					}
					// Width is clamped so that a nonzero width below 15 becomes 15, while 0 stays
					// 0: for example, 8 becomes 15, 0 stays 0 and 40 stays 40.
					details.Add(
						new ColumnDetail
							{
								Lock = fr.Lock,
								Name = fr.Name,
								Width = (fr.Width != 0 && fr.Width < 15) ? 15 : fr.Width,
								Type = type
							});
				}
			}
			return details;
		}

		/// <summary>
		/// Calls all three viewers whichever view is active, so every viewer attempts the scroll.
		/// </summary>
		public void ScrollActiveDocumentIntoView()
		{
			MyBatchViewer.ScrollActiveDocumentIntoView();
			MyFlatViewer.ScrollActiveDocumentIntoView();
			MyPageViewer.ScrollActiveDocumentIntoView();
		}

		#endregion

		public string FriendlyName
		{
			get { return "DocumentSetDialogService"; }
		}

		#region Construction

		/// <summary>
		///   Initializes a new instance of the <see cref="DocumentsControl" /> class.
		/// </summary>
		public DocumentsControl()
		{
			// InitializeComponent must run first, because DocSetListBox only exists after it has
			// run and the next two lines subscribe to its generator.
			InitializeComponent();
			// ItemsChanged records what to scroll to and StatusChanged performs the scroll;
			// together they keep the selection visible after a Move.
			DocSetListBox.ItemContainerGenerator.ItemsChanged += ItemContainerGeneratorOnItemsChanged;
			DocSetListBox.ItemContainerGenerator.StatusChanged += ItemContainerGeneratorOnStatusChanged;

			//Adjust toolbar buttons if this is Barracuda
			if (modMain.m_IOEM.IsTotalAgility)
			{
				AdjustUiForBarracuda();
			}
		}

		/// <summary>
		/// If TestRuntimeScriptEventsButton's parent is not a ToolBar, nothing is removed. IndexOf
		/// returns -1 for a button that is not on the toolbar, and RemoveControlFromParent ignores
		/// that index.
		/// </summary>
		private void AdjustUiForBarracuda()
		{
			var parent = TestRuntimeScriptEventsButton.Parent as ToolBar;
			if (parent == null)
			{
				return;
			}
			//remove Create Class and Table Locator button for Barracuda
			int index = parent.Items.IndexOf(CreateClassAndTableLocator);
			RemoveControlFromParent(parent, index);
			//remove Mark As Complete button for Barracuda
			index = parent.Items.IndexOf(MarkAsComplete);
			RemoveControlFromParent(parent, index);
		}
		#endregion Construction
		#region IsInFlatView Attached DependencyProperty

		/// <summary>
		///   Identified the <seealso cref="IsInFlatView" /> dependency property.
		/// </summary>
		public static readonly DependencyProperty IsInFlatViewProperty =
			DependencyProperty.Register("IsInFlatView", typeof (bool), typeof (DocumentsControl),
			                            new UIPropertyMetadata(false, OnIsInFlatViewChanged));

		/// <summary>
		///   Gets or sets if the control is in flat view.
		/// </summary>
		public bool IsInFlatView
		{
			// Setting the property to a different value runs OnIsInFlatViewChanged, which adds or
			// removes the flat viewer's bindings.
			get { return (bool) GetValue(IsInFlatViewProperty); }
			set { SetValue(IsInFlatViewProperty, value); }
		}

		/// <summary>
		/// Identified the <see cref="IsInBatchView"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty IsInBatchViewProperty =
			DependencyProperty.Register("IsInBatchView", typeof(bool), typeof(DocumentsControl),
										new UIPropertyMetadata(false, OnIsInBatchViewChanged));

		/// <summary>
		/// Gets or sets if the control is in batch view.
		/// </summary>
		public bool IsInBatchView
		{
			get { return (bool)GetValue(IsInBatchViewProperty); }
			set { SetValue(IsInBatchViewProperty, value); }
		}

		/// <summary>
		/// The default is false, and the change callback runs only when the value actually changes.
		/// RemovePageViewBinding therefore runs only after a true-to-false transition, never at
		/// startup.
		/// </summary>
		public static readonly DependencyProperty IsInPageViewProperty =
		DependencyProperty.Register("IsInPageView", typeof(bool), typeof(DocumentsControl),
										new UIPropertyMetadata(false, OnIsInPageViewChanged));

		/// <summary>
		/// Gets or sets if the control is in page view.
		/// </summary>
		public bool IsInPageView
		{
			get { return (bool)GetValue(IsInPageViewProperty); }
			set { SetValue(IsInPageViewProperty, value); }
		}


		/// <summary>
		///   Called when the <seealso cref="IsInFlatView" /> dependency property has changed.
		/// </summary>
		/// <param name="o">The dependency object.</param>
		/// <param name="e">The event args containing the old and new values.</param>
		private static void OnIsInFlatViewChanged(DependencyObject o, DependencyPropertyChangedEventArgs e)
		{
			// Ignores objects that are not a DocumentsControl. true wires the flat viewer to the
			// active subset and false clears those bindings.
			var control = o as DocumentsControl;
			if (control != null)
			{
				if (e.NewValue is bool)
				{
					if ((bool)e.NewValue)
					{
						control.SetupFlatViewBinding();
					}
					else
					{
						control.RemoveFlatViewBinding();
					}
				}
			}
		}

		/// <summary>
		/// Called when the <seealso cref="IsInBatchView"/> dependency property has changed.
		/// </summary>
		/// <param name="o">The dependency object.</param>
		/// <param name="e">The event args containing the old and new values.</param>
		private static void OnIsInBatchViewChanged(DependencyObject o, DependencyPropertyChangedEventArgs e)
		{
			// Same pattern as the flat view, applied to MyBatchViewer.
			var control = o as DocumentsControl;
			if (control != null)
			{
				if (e.NewValue is bool)
				{
					if ((bool)e.NewValue)
					{
						control.SetupBatchViewBinding();
					}
					else
					{
						control.RemoveBatchViewBinding();
					}
				}
			}
		}

		/// <summary>
		/// Same pattern as the flat view, applied to MyPageViewer.
		/// </summary>
		private static void OnIsInPageViewChanged(DependencyObject o, DependencyPropertyChangedEventArgs e)
		{
			var control = o as DocumentsControl;
			if (control != null)
			{
				if (e.NewValue is bool)
				{
					if ((bool)e.NewValue)
					{
						control.SetupPageViewBinding();
					}
					else
					{
						control.RemovePageViewBinding();
					}
				}
			}
		}

		/// <summary>
		/// An index outside 0..Count-1 (including -1 from IndexOf) is ignored. With
		/// checkForSeparator, the item is removed only if it is a Separator, and the method returns
		/// without removing anything else: for example, index 3 holding a Button is left in place.
		/// </summary>
		private void RemoveControlFromParent(ItemsControl parent,  int index, bool checkForSeparator = false)
		{
			if (index >= 0 && index < parent.Items.Count)
			{
				if (checkForSeparator)
				{
					if (parent.Items[index] is Separator)
					{
						parent.Items.RemoveAt(index);
					}
					return;
				}
				parent.Items.RemoveAt(index);
			}
		}

		private void SetupFlatViewBinding()
		{
			// A binding on DataContext resolves against the parent's DataContext, which here is
			// this control's DocSetManagementViewModel. Every later path then resolves against the
			// selected subset, so this binding has to come first.
			var activeDocSetBinding = new Binding("ActiveDocSetViewModel.SelectedDocumentSubSet");
			MyFlatViewer.SetBinding(DataContextProperty, activeDocSetBinding);

			var binding = new Binding("DocumentSubSet.Documents");
			MyFlatViewer.SetBinding(DocumentViewerControl.ItemsSourceProperty, binding);

			var selectedPagesBinding = new Binding("SelectedPages");
			MyFlatViewer.SetBinding(DocumentViewerControl.SelectedPagesProperty, selectedPagesBinding);

			var selectedDocumentsBinding = new Binding("SelectedDocuments");
			MyFlatViewer.SetBinding(DocumentViewerControl.SelectedDocumentsProperty, selectedDocumentsBinding);

			var selectedFoldersBinding = new Binding("SelectedFolders");
			MyFlatViewer.SetBinding(DocumentViewerControl.SelectedFoldersProperty, selectedFoldersBinding);

			// The Active* bindings are explicitly TwoWay, so a page, document or folder activated
			// in the viewer is written back to the subset.
			var activePageBinding = new Binding("ActivePage") { Mode = BindingMode.TwoWay };
			MyFlatViewer.SetBinding(DocumentViewerControl.ActivePageProperty, activePageBinding);

			var activeDocumentBinding = new Binding("ActiveDocument") { Mode = BindingMode.TwoWay };
			MyFlatViewer.SetBinding(DocumentViewerControl.ActiveDocumentProperty, activeDocumentBinding);

			var activeFolderBinding = new Binding("ActiveFolder") { Mode = BindingMode.TwoWay };
			MyFlatViewer.SetBinding(DocumentViewerControl.ActiveFolderProperty, activeFolderBinding);
			// Scrolls only after the bindings are in place, so the newly bound active document can
			// be brought into view.
			ScrollActiveDocumentIntoView();
		}

		/// <summary>
		/// Clears the seven viewer properties set in SetupFlatViewBinding. The DataContext binding
		/// is not cleared and stays attached to the subset.
		/// </summary>
		private void RemoveFlatViewBinding()
		{
			BindingOperations.ClearBinding(MyFlatViewer, DocumentViewerControl.SelectedPagesProperty);
			BindingOperations.ClearBinding(MyFlatViewer, DocumentViewerControl.SelectedDocumentsProperty);
			BindingOperations.ClearBinding(MyFlatViewer, DocumentViewerControl.SelectedFoldersProperty);
			BindingOperations.ClearBinding(MyFlatViewer, DocumentViewerControl.ActivePageProperty);
			BindingOperations.ClearBinding(MyFlatViewer, DocumentViewerControl.ActiveDocumentProperty);
			BindingOperations.ClearBinding(MyFlatViewer, DocumentViewerControl.ActiveFolderProperty);
			BindingOperations.ClearBinding(MyFlatViewer, DocumentViewerControl.ItemsSourceProperty);
		}


		private void SetupBatchViewBinding()
		{
			var activeDocSetBinding = new Binding("ActiveDocSetViewModel.SelectedDocumentSubSet");
			MyBatchViewer.SetBinding(DataContextProperty, activeDocSetBinding);

			// Unlike the flat and page viewers, the batch viewer receives the whole DocumentSubSet
			// through ActiveDocumentSubSetProperty rather than its Documents list.
			var binding = new Binding("DocumentSubSet");
			MyBatchViewer.SetBinding(BatchViewerControl.ActiveDocumentSubSetProperty, binding);
			var selectedPagesBinding = new Binding("SelectedPages");
			MyBatchViewer.SetBinding(BatchViewerControl.SelectedPagesProperty, selectedPagesBinding);

			var selectedDocumentsBinding = new Binding("SelectedDocuments");
			MyBatchViewer.SetBinding(BatchViewerControl.SelectedDocumentsProperty, selectedDocumentsBinding);

			var selectedFoldersBinding = new Binding("SelectedFolders");
			MyBatchViewer.SetBinding(BatchViewerControl.SelectedFoldersProperty, selectedFoldersBinding);

			var activePageBinding = new Binding("ActivePage") { Mode = BindingMode.TwoWay };
			MyBatchViewer.SetBinding(BatchViewerControl.ActivePageProperty, activePageBinding);

			var activeDocumentBinding = new Binding("ActiveDocument") { Mode = BindingMode.TwoWay };
			MyBatchViewer.SetBinding(BatchViewerControl.ActiveDocumentProperty, activeDocumentBinding);

			var activeFolderBinding = new Binding("ActiveFolder") { Mode = BindingMode.TwoWay };
			MyBatchViewer.SetBinding(BatchViewerControl.ActiveFolderProperty, activeFolderBinding);
			ScrollActiveDocumentIntoView();
		}

		/// <summary>
		/// Clears the seven batch viewer properties. As in the flat view, the DataContext binding
		/// remains.
		/// </summary>
		private void RemoveBatchViewBinding()
		{
			BindingOperations.ClearBinding(MyBatchViewer, BatchViewerControl.ActivePageProperty);
			BindingOperations.ClearBinding(MyBatchViewer, BatchViewerControl.ActiveDocumentProperty);
			BindingOperations.ClearBinding(MyBatchViewer, BatchViewerControl.ActiveFolderProperty);
			BindingOperations.ClearBinding(MyBatchViewer, BatchViewerControl.SelectedPagesProperty);
			BindingOperations.ClearBinding(MyBatchViewer, BatchViewerControl.SelectedDocumentsProperty);
			BindingOperations.ClearBinding(MyBatchViewer, BatchViewerControl.SelectedFoldersProperty);
			BindingOperations.ClearBinding(MyBatchViewer, BatchViewerControl.ActiveDocumentSubSetProperty);
		}

		/// <summary>
		/// Matches the flat-view wiring and also binds DragDropCommand to the subset's
		/// DropPagesCommand, so that pages dropped in this viewer reach that command.
		/// </summary>
		private void SetupPageViewBinding()
		{
			var activeDocSetBinding = new Binding("ActiveDocSetViewModel.SelectedDocumentSubSet");
			MyPageViewer.SetBinding(DataContextProperty, activeDocSetBinding);

			var binding = new Binding("DocumentSubSet.Documents");
			MyPageViewer.SetBinding(PageViewerControl.ItemsSourceProperty, binding);

			var selectedPagesBinding = new Binding("SelectedPages");
			MyPageViewer.SetBinding(PageViewerControl.SelectedPagesProperty, selectedPagesBinding);

			var selectedDocumentsBinding = new Binding("SelectedDocuments");
			MyPageViewer.SetBinding(PageViewerControl.SelectedDocumentsProperty, selectedDocumentsBinding);

			var selectedFoldersBinding = new Binding("SelectedFolders");
			MyPageViewer.SetBinding(PageViewerControl.SelectedFoldersProperty, selectedFoldersBinding);

			var activePageBinding = new Binding("ActivePage") { Mode = BindingMode.TwoWay };
			MyPageViewer.SetBinding(PageViewerControl.ActivePageProperty, activePageBinding);

			var activeDocumentBinding = new Binding("ActiveDocument") { Mode = BindingMode.TwoWay };
			MyPageViewer.SetBinding(PageViewerControl.ActiveDocumentProperty, activeDocumentBinding);

			var activeFolderBinding = new Binding("ActiveFolder") { Mode = BindingMode.TwoWay };
			MyPageViewer.SetBinding(PageViewerControl.ActiveFolderProperty, activeFolderBinding);

			var dropPagesBinding = new Binding("DropPagesCommand");
			MyPageViewer.SetBinding(PageViewerControl.DragDropCommandProperty, dropPagesBinding);
			ScrollActiveDocumentIntoView();
		}

		/// <summary>
		/// Clears all eight page viewer properties, including the drag-drop command. The
		/// DataContext binding remains.
		/// </summary>
		private void RemovePageViewBinding()
		{
			BindingOperations.ClearBinding(MyPageViewer, PageViewerControl.ItemsSourceProperty);
			BindingOperations.ClearBinding(MyPageViewer, PageViewerControl.ActivePageProperty);
			BindingOperations.ClearBinding(MyPageViewer, PageViewerControl.ActiveDocumentProperty);
			BindingOperations.ClearBinding(MyPageViewer, PageViewerControl.ActiveFolderProperty);
			BindingOperations.ClearBinding(MyPageViewer, PageViewerControl.SelectedPagesProperty);
			BindingOperations.ClearBinding(MyPageViewer, PageViewerControl.SelectedDocumentsProperty);
			BindingOperations.ClearBinding(MyPageViewer, PageViewerControl.SelectedFoldersProperty);
			BindingOperations.ClearBinding(MyPageViewer, PageViewerControl.DragDropCommandProperty);
		}

		#endregion

		/// <summary>
		///   Returns the item bounds for an item in a ListView.
		/// </summary>
		/// <param name="o">The object shown as the ListViewItem.</param>
		/// <param name="listView">The ListView containing it.</param>
		/// <returns>The bounds that the ListViewItem covers, or null.</returns>
		[SuppressMessage("Microsoft.Maintainability", "CA1502:AvoidExcessiveComplexity",
			Justification = "Ignore for now.")]
		public static Point? ListViewItemBoundsFromObject(object o, ListBox listView)
		{
			// Only the top offset is computed, returned as a Point with X always 0. It returns
			// null when o is not in the list (index -1) or when containers are not fully
			// generated.
			int index = listView.Items.IndexOf(o);

			ListBoxItem lvItem = GetListViewItem(listView, index);
			if (null == lvItem)
			{
				return null;
			}

			double offset = 0.0;
			for (int i = 0; i < index; i++)
			{
				// A preceding container that is not realized is counted at the target's height:
				// with heights 20, none, 30 and a target of 25, index 3 gives 20+25+30 = 75.
				offset += GetListViewItem(listView, i)?.ActualHeight ?? lvItem.ActualHeight;
			}

			var point = new Point(0, offset);

			return point;
		}

		/// <summary>
		///   Returns the ListViewItem control shown for the specified object.
		/// </summary>
		/// <param name="listView">The ListView containing it.</param>
		/// <param name="index">The index of the item shown as the ListViewItem.</param>
		/// <returns>The ListViewItem, or null.</returns>
		private static ListBoxItem GetListViewItem(ListBox listView, int index)
		{
			// Returns null unless generation has completed, and also for index -1.
			// ContainerFromIndex may still return null for an item that has no container.
			if (listView.ItemContainerGenerator.Status != GeneratorStatus.ContainersGenerated)
			{
				return null;
			}
			if (index == -1)
			{
				return null;
			}

			return listView.ItemContainerGenerator.ContainerFromIndex(index) as ListBoxItem;
		}

		/// <summary>
		///   Returns the ScrollViewer a FrameworkElement is (or is indirectly) part of.
		/// </summary>
		/// <remarks>
		///   http://stackoverflow.com/questions/813359/how-to-manually-scroll-to-a-specific-element-wpf
		/// </remarks>
		/// <param name="o">The dependency object to use for the search.</param>
		/// <returns>The ScrollViewer a FrameworkElement is (or is indirectly) part of, or null.</returns>
		public static DependencyObject GetScrollViewer(DependencyObject o)
		{
			// Searches the visual tree depth first, in child order, and returns the first
			// ScrollViewer found, which may be o itself. It returns null when there is none.
			if (o is ScrollViewer)
			{
				return o;
			}

			for (int i = 0; i < VisualTreeHelper.GetChildrenCount(o); i++)
			{
				DependencyObject child = VisualTreeHelper.GetChild(o, i);

				DependencyObject result = GetScrollViewer(child);
				if (result != null)
				{
					return result;
				}
			}

			return null;
		}

		#region itemsGenerator dependency
		/// <summary>
		/// Acts only once containers exist. The scroll is queued at Loaded priority so that work
		/// queued at higher priorities, including layout and render, runs first and ActualHeight
		/// values are current.
		/// </summary>
		private void ItemContainerGeneratorOnStatusChanged(object sender, EventArgs eventArgs)
		{
			//If generating containers completed now, scroll to an item we were waiting for.
			if (DocSetListBox.ItemContainerGenerator.Status == GeneratorStatus.ContainersGenerated)
			{
				Dispatcher.BeginInvoke((Action)(() =>
				{
					//Check if we should scroll on an item
					if (_scrollOnItem == null)
					{
						return;
					}

					//Calculate the bounds of the item we'll scroll to
					Point? itemPt = ListViewItemBoundsFromObject(_scrollOnItem, DocSetListBox);
					// Cleared before scrolling, so each request is served at most once. When no
					// offset can be computed, the request is dropped rather than retried.
					_scrollOnItem = null;

					if (itemPt.HasValue)
					{
						//Find a ScrollViewer inside our ListBox, and scroll to the item
						var viewer = GetScrollViewer(DocSetListBox) as ScrollViewer;
						if (viewer != null)
						{
							viewer.ScrollToVerticalOffset(itemPt.Value.Y);
						}
					}
				}), DispatcherPriority.Loaded);
			}
		}

		/// <summary>
		/// On a Move, remembers the current SelectedItem, which is not necessarily the moved item.
		/// Add, Remove, Replace and Reset clear any pending request.
		/// </summary>
		private void ItemContainerGeneratorOnItemsChanged(object sender,
		                                                  ItemsChangedEventArgs itemsChangedEventArgs)
		{
			_scrollOnItem = itemsChangedEventArgs.Action == System.Collections.Specialized.NotifyCollectionChangedAction.Move
			                	? DocSetListBox.SelectedItem
			                	: null;
		}
		#endregion

		/// <summary>
		/// Scrolls the first newly selected subset into view. Deselecting a subset that is being
		/// renamed abandons the rename by restoring OldName when it is non-empty and leaving edit
		/// mode.
		/// </summary>
		private void DocSubSetListBoxSelectionChanged(object sender, SelectionChangedEventArgs e)
		{
			var chgList = sender as ListBox;
			if (chgList != null)
			{
				if (e.AddedItems.Count > 0)
				{
					object item = e.AddedItems[0];
					chgList.ScrollIntoView(item);
				}
			}
			if (e.RemovedItems.Count > 0)
			{
				// Cast requires every removed item to be a DocumentSubSetViewModel; an item of any
				// other type throws InvalidCastException.
				foreach (var item in e.RemovedItems.Cast<DocumentSubSetViewModel>().Where(item => item.IsInEditMode))
				{
					if (!string.IsNullOrEmpty(item.OldName))
					{
						item.Name = item.OldName;
					}
					item.IsInEditMode = false;
				}
			}
		}

		private void DocSetTile_PreviewMouseUp(object sender, MouseButtonEventArgs e)
		{
			var docSetManagementViewModel = DataContext as DocSetManagementViewModel;
			if (docSetManagementViewModel == null)
			{
				return;
			}
			// The sender must be a FrameworkElement. A tile whose DataContext is not an
			// IDocumentSetViewModel is ignored.
			var docSetViewModel = (sender as FrameworkElement).DataContext as IDocumentSetViewModel;
			if (docSetViewModel == null)
			{
				return;
			}
			docSetManagementViewModel.ActiveDocSetViewModel = docSetViewModel;
		}

		/// <summary>
		/// Marking the event handled stops the context menu from opening while no document set is
		/// active.
		/// </summary>
		private void DocSetListBox_ContextMenuOpening(object sender, ContextMenuEventArgs e)
		{
			var activeVM = DataContext as DocSetManagementViewModel;
			if (activeVM == null || activeVM.ActiveDocSetViewModel == null)
			{
				e.Handled = true;
			}
		}

		/// <summary>
		/// The menu opens only when a subset is selected and it has at least one selected folder,
		/// document or page.
		/// </summary>
		private void DocumentViewer_ContextMenuOpening(object sender, ContextMenuEventArgs e)
		{
			var docSetManagementViewModel = DataContext as DocSetManagementViewModel;
			if (docSetManagementViewModel == null
				|| docSetManagementViewModel.ActiveDocSetViewModel == null
				|| docSetManagementViewModel.ActiveDocSetViewModel.SelectedDocumentSubSet == null
				|| (docSetManagementViewModel.ActiveDocSetViewModel.SelectedDocumentSubSet.SelectedFolders.Count == 0
					&& docSetManagementViewModel.ActiveDocSetViewModel.SelectedDocumentSubSet.SelectedDocuments.Count == 0
					&& docSetManagementViewModel.ActiveDocSetViewModel.SelectedDocumentSubSet.SelectedPages.Count == 0))
			{
				e.Handled = true;
			}
		}

		/// <summary>
		/// Focus moves to the filter text box when the group becomes visible and back to the flat
		/// viewer when it is hidden. The return to the viewer is queued at ContextIdle so it runs
		/// after pending higher-priority work.
		/// </summary>
		void OnGroupAssignClassFlatViewIsVisibleChanged(object sender, DependencyPropertyChangedEventArgs e)
		{
			if (GroupAssignClassFlatView.IsVisible)
			{
				Dispatcher.BeginInvoke(
					(Action)(() => AssignClassFlatViewTextBox.Focus()),
					DispatcherPriority.Normal);
			}
			else
			{
				Dispatcher.BeginInvoke(
					(Action)(() => MyFlatViewer.Focus()),
					DispatcherPriority.ContextIdle);
			}
		}

		void OnGroupAssignClassFlatViewPreviewKeyDown(object sender, KeyEventArgs e)
		{
			if (e.Key == Key.Escape)
			{
				ExitAssignClass();
			}
		}

		void OnGroupAssignClassFlatViewLoaded(object sender, RoutedEventArgs e)
		{
			// Loaded can fire more than once, so unsubscribing before subscribing keeps exactly
			// one handler attached.
			GroupAssignClassFlatView.IsKeyboardFocusWithinChanged -= OnGroupAssignClassFlatViewIsKeyboardFocusWithinChanged;
			GroupAssignClassFlatView.IsKeyboardFocusWithinChanged += OnGroupAssignClassFlatViewIsKeyboardFocusWithinChanged;
		}

		void OnGroupAssignClassFlatViewIsKeyboardFocusWithinChanged(object sender, DependencyPropertyChangedEventArgs dependencyPropertyChangedEventArgs)
		{
			// Stays open while focus remains inside the group or is on AssignClassFlatViewButton;
			// any other loss of focus closes the filter.
			if ((bool)dependencyPropertyChangedEventArgs.NewValue || AssignClassFlatViewButton.IsFocused)
			{
				return;
			}
			ExitAssignClass();
		}

		void OnAssignClassFlatViewListKeyUp(object sender, KeyEventArgs e)
		{
			// In WPF, Key.Return and Key.Enter share one value, so the two tests match the same
			// key.
			if (e.Key == Key.Return || e.Key == Key.Enter)
			{
				AssignClass();
			}
		}

		void OnAssignClassFlatViewListMouseDoubleClick(object sender, MouseButtonEventArgs e)
		{
			AssignClass();
		}

		void OnAssignClassFlatViewListPreviewKeyDown(object sender, KeyEventArgs e)
		{
			// Any key other than Up, Down or Enter sends focus back to the text box so that typing
			// goes to the filter. Up also returns there from the first row or when nothing is
			// selected (SelectedItem null or index -1).
			if (e.Key != Key.Up && e.Key != Key.Down && e.Key != Key.Enter)
			{
				AssignClassFlatViewTextBox.Focus();
				return;
			}
			if (e.Key == Key.Up)
			{
				if (AssignClassFlatViewList.SelectedItem == null || AssignClassFlatViewList.SelectedIndex == 0 || AssignClassFlatViewList.SelectedIndex == -1)
				{
					AssignClassFlatViewTextBox.Focus();
				}
			}
		}

		void OnAssignClassFlatViewTextBoxPreviewKeyUp(object sender, KeyEventArgs e)
		{
			// On key release, Tab, Down and Up move focus from the text box into the class list.
			if (e.Key == Key.Tab || e.Key == Key.Down || e.Key == Key.Up)
			{
				AssignClassFlatViewList.Focus();
			}
		}


		void OnAssignClassFlatViewButtonClick(object sender, RoutedEventArgs e)
		{
			AssignClass();
		}

		void AssignClass()
		{
			// Does nothing unless the selected list item is an IClass; only its Name is passed on.
			var classSelected = AssignClassFlatViewList.SelectedItem as IClass;
			if (classSelected == null)
			{
				return;
			}

			AssignClass(classSelected.Name);
		}

		void AssignClass(string cls)
		{
			var docSetManagementViewModel = DataContext as DocSetManagementViewModel;
			if (docSetManagementViewModel == null)
			{
				return;
			}

			// ActiveDocSetViewModel and SelectedDocumentSubSet must be non-null here. CanExecute
			// is checked with a null parameter while Execute receives the class name.
			var assignButton = docSetManagementViewModel.ActiveDocSetViewModel.SelectedDocumentSubSet.AssignClassCommand;
			if (assignButton == null || !assignButton.CanExecute(null))
			{
				return;
			}

			assignButton.Execute(cls);
			// Closes the filter only after the command has run; if the command cannot execute, the
			// filter stays open.
			ExitAssignClass();
		}

		void ExitAssignClass()
		{
			var docSetManagementViewModel = DataContext as DocSetManagementViewModel;
			if (docSetManagementViewModel == null)
			{
				return;
			}

			// Closes the filter by clearing the view model flag rather than changing any control
			// directly.
			docSetManagementViewModel.AssignClassFilterIsVisible = false;
		}
	}
}
