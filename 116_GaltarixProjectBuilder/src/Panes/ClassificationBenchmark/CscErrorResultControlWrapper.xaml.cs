/*
 * Hosts the AxCscErrorMatrix Windows Forms control inside a WPF user control and exposes its
 * settings and events as dependency properties and commands. Percent-valued properties are divided
 * by 100 before they reach the matrix. Changes to the project, the root node or the settings lead
 * to Display or DoUpdateInfo, which sends the matrix's counts and statistics back through the
 * UpdateInfo command. Box clicks, double clicks and hover events from the matrix are repackaged as
 * BoxData for the bound commands. The control also serves as the benchmark dialog service and
 * saves screenshots, either of its pane or of a rectangle the user drags on a translucent
 * full-screen overlay.
 */
using System;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Shapes;
using System.Windows.Threading;
using System.Drawing;
using Galtarix.Cascade.Project;
using Galtarix.ProjectBuilder.Core.Services;
using Galtarix.ProjectBuilder.Core.ViewModels;
using Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging;
using Galtarix.Shared.WPF;
using Galtarix.Shared.WPF.Classes;
using Galtarix.Shared.WPF.Services;
using Galtarix.Cascade.Stat;
using Rectangle = System.Windows.Shapes.Rectangle;
using Color = System.Windows.Media.Color;

namespace Galtarix.ProjectBuilder.Panes.ClassificationBenchmark
{
  public partial class CscErrorResultControlWrapper : UserControl, IClassificationBenchmarkDialogService
  {
    public double ZoomFactor
    {
      get
      {
        return (double) GetValue(ZoomFactorProperty);
      }
      set
      {
        SetValue(ZoomFactorProperty, value);
      }
    }

    /// <summary>
    /// Zoom is given in percent and becomes a factor, so 150 sets HeightZoomFactor to 1.5. It is
    /// applied only once both Project and RootDocNode are set; otherwise Display applies it later.
    /// Exceptions from the matrix are swallowed.
    /// </summary>
    public static readonly DependencyProperty ZoomFactorProperty =
      DependencyProperty.Register("ZoomFactor", typeof(double), typeof(CscErrorResultControlWrapper),
                                  new UIPropertyMetadata(100.0d, new PropertyChangedCallback((o, args) => {
                                    try {
                                      var control = ((CscErrorResultControlWrapper) o);
                                      if (control.Project == null || control.RootDocNode == null) {
                                        return;
                                      }
                                      control._ctrl.HeightZoomFactor = control.ZoomFactor / 100.0d;
                          } catch (Exception) {
                          }
                        })));

    public double AbsoluteThreshold
    {
      get
      {
        return (double) GetValue(AbsoluteThresholdProperty);
      }
      set
      {
        SetValue(AbsoluteThresholdProperty, value);
      }
    }

    /// <summary>
    /// The percent value becomes a fraction: 25 sets the matrix threshold to 0.25. DoUpdateInfo
    /// then republishes the statistics that depend on it.
    /// </summary>
    public static readonly DependencyProperty AbsoluteThresholdProperty =
      DependencyProperty.Register("AbsoluteThreshold", typeof(double), typeof(CscErrorResultControlWrapper),
                            new UIPropertyMetadata(0.0d, new PropertyChangedCallback((o, args) => {
                              var control = ((CscErrorResultControlWrapper) o);
                              control._ctrl.AbsoluteThreshold = control.AbsoluteThreshold / 100.0d;
                              control.DoUpdateInfo();
                            })));

    public double RelativeThreshold
    {
      get
      {
        return (double) GetValue(RelativeThresholdProperty);
      }
      set
      {
        SetValue(RelativeThresholdProperty, value);
      }
    }

    /// <summary>
    /// The percent value becomes a fraction, as for AbsoluteThreshold, and the info data is then
    /// refreshed.
    /// </summary>
    public static readonly DependencyProperty RelativeThresholdProperty =
      DependencyProperty.Register("RelativeThreshold", typeof(double), typeof(CscErrorResultControlWrapper),
                               new UIPropertyMetadata(0.0d, new PropertyChangedCallback((o, args) => {
                                 var control = ((CscErrorResultControlWrapper) o);
                                 control._ctrl.RelativeThreshold = control.RelativeThreshold / 100.0d;
                                 control.DoUpdateInfo();
                               })));


    public bool UseHierarchicalClassification
    {
      get
      {
        return (bool) GetValue(UseHierarchicalClassificationProperty);
      }
      set
      {
        SetValue(UseHierarchicalClassificationProperty, value);
      }
    }

    /// <summary>
    /// Calls the full Display, which re-reads every setting and redraws the matrix, rather than
    /// only refreshing the info data.
    /// </summary>
    public static readonly DependencyProperty UseHierarchicalClassificationProperty =
      DependencyProperty.Register("UseHierarchicalClassification", typeof(bool), typeof(CscErrorResultControlWrapper),
                                  new UIPropertyMetadata(false, new PropertyChangedCallback((o, args) => {
                                    var control = ((CscErrorResultControlWrapper) o);
                                    control._ctrl.UseHierarchicalClassification = (bool) args.NewValue;
                                    control.Display();
                          })));

    public bool DisplayUnclassified
    {
      get
      {
        return (bool) GetValue(DisplayUnclassifiedProperty);
      }
      set
      {
        // Changes made through the property system go to the DisplayUnclassifiedProperty callback
        // and OnPropertyChanged instead of this setter.
        SetValue(DisplayUnclassifiedProperty, value);
        _ctrl.DisplayUnclassifiedDocs = value;
        DoUpdateInfo();
      }
    }

    public static readonly DependencyProperty DisplayUnclassifiedProperty =
      DependencyProperty.Register("DisplayUnclassified", typeof(bool), typeof(CscErrorResultControlWrapper),
                                  new UIPropertyMetadata(true, new PropertyChangedCallback((o, args) => {
                                    var control = ((CscErrorResultControlWrapper) o);
                                    control._ctrl.DisplayUnclassifiedDocs = (bool) args.NewValue;
                                    control.DoUpdateInfo();
                          })));

    public ICommand UpdateInfo
    {
      get
      {
        return (ICommand) GetValue(UpdateInfoProperty);
      }
      set
      {
        SetValue(UpdateInfoProperty, value);
      }
    }

    /// <summary>
    /// Receives an InfoData instance from DoUpdateInfo. It is executed without a CanExecute check.
    /// </summary>
    public static readonly DependencyProperty UpdateInfoProperty =
      DependencyProperty.Register("UpdateInfo", typeof(ICommand), typeof(CscErrorResultControlWrapper),
                                  new UIPropertyMetadata(null));

    public ICommand BoxClicked
    {
      get
      {
        return (ICommand) GetValue(BoxClickedProperty);
      }
      set
      {
        SetValue(BoxClickedProperty, value);
      }
    }

    /// <summary>
    /// The box commands below are checked with CanExecute(null) but executed with a BoxData payload
    /// built from the matrix event.
    /// </summary>
    public static readonly DependencyProperty BoxClickedProperty =
      DependencyProperty.Register("BoxClicked", typeof(ICommand), typeof(CscErrorResultControlWrapper),
                                  new UIPropertyMetadata(null));

    public ICommand BoxDoubleClicked
    {
      get
      {
        return (ICommand) GetValue(BoxDoubleClickedProperty);
      }
      set
      {
        SetValue(BoxDoubleClickedProperty, value);
      }
    }

    public static readonly DependencyProperty BoxDoubleClickedProperty =
      DependencyProperty.Register("BoxDoubleClicked", typeof(ICommand), typeof(CscErrorResultControlWrapper),
                                  new UIPropertyMetadata(null));

    public ICommand BoxMouseOver
    {
      get
      {
        return (ICommand) GetValue(BoxMouseOverProperty);
      }
      set
      {
        SetValue(BoxMouseOverProperty, value);
      }
    }

    public static readonly DependencyProperty BoxMouseOverProperty =
      DependencyProperty.Register("BoxMouseOver", typeof(ICommand), typeof(CscErrorResultControlWrapper),
                                  new UIPropertyMetadata(null));

    public ICommand BoxMouseOut
    {
      get
      {
        return (ICommand) GetValue(BoxMouseOutProperty);
      }
      set
      {
        SetValue(BoxMouseOutProperty, value);
      }
    }

    public static readonly DependencyProperty BoxMouseOutProperty =
      DependencyProperty.Register("BoxMouseOut", typeof(ICommand), typeof(CscErrorResultControlWrapper),
                                  new UIPropertyMetadata(null));


    public CscProject Project
    {
      get
      {
        return (CscProject) GetValue(ProjectProperty);
      }
      set
      {
        SetValue(ProjectProperty, value);
      }
    }

    private static void ProjectPropertyChangedCallback(DependencyObject dependencyObject, DependencyPropertyChangedEventArgs dependencyPropertyChangedEventArgs)
    {
      var control = ((CscErrorResultControlWrapper) dependencyObject);
      // A non-null project redraws nothing by itself; drawing starts when RootDocNode changes
      // while a project is set, so the project has to be assigned first.
      if (dependencyPropertyChangedEventArgs.NewValue == null)
      {
        control.Clear();
      }
    }

    public static readonly DependencyProperty ProjectProperty =
      DependencyProperty.Register("Project", typeof(CscProject), typeof(CscErrorResultControlWrapper),
                                  new UIPropertyMetadata(null, ProjectPropertyChangedCallback));


    public CscDocNode RootDocNode
    {
      get
      {
        return (CscDocNode) GetValue(RootDocNodeProperty);
      }
      set
      {
        SetValue(RootDocNodeProperty, value);
      }
    }

    private static void RootDocNodePropertyChangedCallback(DependencyObject dependencyObject,
                                                    DependencyPropertyChangedEventArgs dependencyPropertyChangedEventArgs)
    {
      var control = ((CscErrorResultControlWrapper) dependencyObject);
      if (dependencyPropertyChangedEventArgs.NewValue == null)
      {
        control.Clear();
        return;
      }
      // When the node arrives before the project, nothing is drawn until a later Display or
      // Refresh call.
      if (control.Project != null)
      {
        control.Display();
      }
    }

    public static readonly DependencyProperty RootDocNodeProperty =
      DependencyProperty.Register("RootDocNode", typeof(CscDocNode), typeof(CscErrorResultControlWrapper),
                                  new UIPropertyMetadata(null, RootDocNodePropertyChangedCallback));


    public CscErrorResultControlWrapper()
    {
      InitializeComponent();
      InitializeWrappedControl();
      _toolTip = new System.Windows.Forms.ToolTip();
      // Once loaded, this instance replaces the registered IClassificationBenchmarkDialogService,
      // so the service calls below reach it.
      Loaded += (sender, args) => ServiceLocator.ReplaceServiceByRuntimeType(typeof(IClassificationBenchmarkDialogService), this);
    }

    protected override void OnPropertyChanged(DependencyPropertyChangedEventArgs e)
    {
      base.OnPropertyChanged(e);
      // Only string tooltips are mirrored to the WinForms tooltip on the hosted matrix; any other
      // tooltip content clears it.
      if (e.Property == ToolTipProperty)
      {
        _toolTip.SetToolTip(_ctrl, ToolTip is string ? ToolTip.ToString() : null);
      }
      // Refresh redraws through Display and republishes the info data; RefreshDisplay then
      // repaints the matrix itself.
      if (e.Property == DisplayUnclassifiedProperty)
      {
        Refresh();
        _ctrl.RefreshDisplay();
      }
    }

    /// <summary>
    /// The hosted matrix. It stays null in design mode, where InitializeWrappedControl does not
    /// create it.
    /// </summary>
    private AxCscErrorMatrix _ctrl;
    private System.Windows.Forms.ToolTip _toolTip;
    /// <summary>
    /// The capture fields below carry state between SaveAsJpgImage, the overlay mouse handlers,
    /// FinishCapturing and CaptureScreen, so only one capture can run at a time.
    /// </summary>
    private string _captureSavePath;
    private bool _captureFinished;
    private bool _isMouseDown;
    private Window _captureWindow;
    private double _mouseX;
    private double _mouseY;
    private bool _interrupted;

    private void InitializeWrappedControl()
    {
      var prop = System.ComponentModel.DesignerProperties.IsInDesignModeProperty;
      // The default metadata value of IsInDesignModeProperty is what distinguishes the designer
      // from a running application here.
      bool isInDesignMode = (bool)System.ComponentModel.DependencyPropertyDescriptor
       .FromProperty(prop, typeof(FrameworkElement))
       .Metadata.DefaultValue;
      if (!isInDesignMode)
      { 
        // The control is attached to the host and created before its events are wired and Clear is
        // called on it.
        _ctrl = new AxCscErrorMatrix();
        host.Child = _ctrl;
        _ctrl.CreateControl();
        _ctrl.MouseOverBox += CtrlOnMouseOverBox;
        _ctrl.MouseOutOfBox += CtrlOnMouseOutOfBox;
        _ctrl.BoxClicked += new _ICscErrorMatrixEvents_BoxClickedEventHandler(this.CtrlOnBoxClicked);
        _ctrl.BoxDblClicked += CtrlOnBoxDblClicked;
        _ctrl.Clear();
      }     
    }

    private void CtrlOnMouseOutOfBox(object sender, EventArgs eventArgs)
    {
      if (BoxMouseOut != null && BoxMouseOut.CanExecute(null))
      {
        BoxMouseOut.Execute(null);
      }
    }

    private void CtrlOnBoxClicked(object sender, _ICscErrorMatrixEvents_BoxClickedEvent iCscErrorMatrixEventsBoxClickedEvent)
    {
      // The matrix's mouse status is released before the command runs, which may open dialogs.
      _ctrl.ReleaseMouseStatus();
      // A mouseButton value of 2 opens this control's context menu; the command is still executed
      // afterwards.
      if (iCscErrorMatrixEventsBoxClickedEvent.mouseButton == 2)
      {
        ContextMenu.IsOpen = true;
      }
      if (BoxClicked != null && BoxClicked.CanExecute(null))
      {
        var data = new ClassificationBenchmarkViewModel.BoxData
        {
          Button = iCscErrorMatrixEventsBoxClickedEvent.mouseButton, ClassId = iCscErrorMatrixEventsBoxClickedEvent.clsClassId,
          SrcClassId =  iCscErrorMatrixEventsBoxClickedEvent.srcClassId, DocumentCount = iCscErrorMatrixEventsBoxClickedEvent.docCount,
          Ctrl = _ctrl
        };
        BoxClicked.Execute(data);
      }
    }

    private void CtrlOnBoxDblClicked(object sender, _ICscErrorMatrixEvents_BoxDblClickedEvent iCscErrorMatrixEventsBoxDblClickedEvent)
    {
      // Same packaging as a single click, without the context-menu branch.
      _ctrl.ReleaseMouseStatus();
      if (BoxDoubleClicked != null && BoxDoubleClicked.CanExecute(null))
      {
        var data = new ClassificationBenchmarkViewModel.BoxData
        {
          Button = iCscErrorMatrixEventsBoxDblClickedEvent.mouseButton, ClassId = iCscErrorMatrixEventsBoxDblClickedEvent.clsClassId,
          SrcClassId = iCscErrorMatrixEventsBoxDblClickedEvent.srcClassId, DocumentCount = iCscErrorMatrixEventsBoxDblClickedEvent.docCount,
          Ctrl = _ctrl
        };
        BoxDoubleClicked.Execute(data);
      }
    }


    private void CtrlOnMouseOverBox(object sender, _ICscErrorMatrixEvents_MouseOverBoxEvent iCscErrorMatrixEventsMouseOverBoxEvent)
    {
      // Hover does not release the matrix's mouse status, unlike the click handlers.
      if (BoxMouseOver != null && BoxMouseOver.CanExecute(null))
      {
        var data = new ClassificationBenchmarkViewModel.BoxData
        {
          Button = iCscErrorMatrixEventsMouseOverBoxEvent.mouseButton, ClassId = iCscErrorMatrixEventsMouseOverBoxEvent.clsClassId,
          SrcClassId = iCscErrorMatrixEventsMouseOverBoxEvent.srcClassId, DocumentCount = iCscErrorMatrixEventsMouseOverBoxEvent.docCount,
          Ctrl = _ctrl
        };
        BoxMouseOver.Execute(data);
      }
    }

    public string FriendlyName
    {
      get
      {
        return "Classification Benchmark UI"; 
      }
    }
    
    public void ShowStatistics()
    {
      // The form is created and given the main WPF window as its owner before the matrix, project
      // and root node are handed over.
      var form = new frmPrecisionRecall();
      CscProject project = Project;
      CscDocNode rootNode = RootDocNode;
      form.CreateControl();
      new MetaWindowWPF(ServiceLocator.GetService<IMainView>().GetWindow() as Window).SetOwnerForm(form);
      // Passing _ctrl by ref lets the form assign the wrapper's matrix field; project and rootNode
      // are local copies, so assignments to them do not reach the dependency properties.
      form.DisplayPrecision(ref _ctrl, ref project, ref rootNode);
    }

    /// <summary>
    /// The dialog is disposed on exit. Only a Yes result marks the project as modified through the
    /// messenger.
    /// </summary>
    public void ShowExceptions()
    {
      using (var form = new dlgClassExceptions(Project))
      {
        form.CreateControl();
        new MetaWindowWPF(ServiceLocator.GetService<IMainView>().GetWindow() as Window).SetOwnerForm(form);
        if (form.ShowDialog() == System.Windows.Forms.DialogResult.Yes)
        {
          Messenger.Default.Send(new ProjectModifiedMessage());
        }
      }
    }

    public void Clear()
    {
      // Unclassified display is switched off only for the duration of the matrix Clear and then
      // restored, so the user's setting survives clearing.
      bool oldUnclassified = _ctrl.DisplayUnclassifiedDocs;
      _ctrl.DisplayUnclassifiedDocs = false;
      _ctrl.Clear();
      _ctrl.DisplayUnclassifiedDocs = oldUnclassified;
      DoUpdateInfo();
    }

    public void Refresh()
    {
      Display();
      DoUpdateInfo();
    }

    private void DoUpdateInfo()
    {
      if (UpdateInfo != null)
      {
        // The matrix reports precision, recall and the beta value as fractions; they are scaled to
        // percent here, so a precision of 0.9 is sent as 90.
        var data = new ClassificationBenchmarkViewModel.InfoData
        {
          EvaluationCorrect = _ctrl.CorrectDocuments,
          EvaluationInCorrect = _ctrl.IncorrectDocuments,
          EvaluationCount = _ctrl.DocumentCount,
          EvaluationExceptions = _ctrl.ExceptionDocuments,
          EvaluationRejected = _ctrl.UnclassifiedDocuments,
          StatisticsMean = _ctrl.BetaValue * 100.0d,
          StatisticsPrecision = _ctrl.Precision * 100.0d,
          StatisticsRecall = _ctrl.Recall * 100.0d
        };
        UpdateInfo.Execute(data);
      }
    }

    /// <summary>
    /// call Calculate() Of AxCscErrorMatrix with current root node
    /// </summary>
    public void Calculate()
    {
      if (Project == null || RootDocNode == null)
      {
        return;
      }
      // Calculate passes only the project and node. The threshold and display settings are pushed
      // to the matrix in Display, not here.
      _ctrl.Calculate((ICscProject)Project, (ICscDocNode)RootDocNode);
      DoUpdateInfo();
    }

    /// <summary>
    /// call Display() Of AxCscErrorMatrix with current root node
    /// </summary>
    public void Display()
    {
      if (Project == null || RootDocNode == null)
      {
        return;
      }
      // All current property values are copied to the matrix before drawing, so settings changed
      // while no node was set take effect now.
      _ctrl.UseHierarchicalClassification = UseHierarchicalClassification;
      _ctrl.DisplayUnclassifiedDocs = DisplayUnclassified;
      _ctrl.RelativeThreshold = RelativeThreshold / 100.0d;
      _ctrl.AbsoluteThreshold = AbsoluteThreshold / 100.0d;
      _ctrl.Display((ICscProject)Project, (ICscDocNode)RootDocNode);
      // Zoom is set after Display, once the matrix has content to scale.
      _ctrl.HeightZoomFactor = ZoomFactor / 100.0d;
      DoUpdateInfo();
    }

    public void ShowCompareDialog(string comparePath)
    {
      var benchmarkCommon = new clsBenchmarkCommon(comparePath);
      // Comparing needs more than one benchmark in comparePath. With one or none the method throws
      // instead of opening the dialog.
      if (benchmarkCommon.BenchmarksCount() > 1)
      {
        using (var compareForm = new dlgCompareClassBenchmarks(comparePath))
        {
          compareForm.BenchmarkDeleted += new dlgCompareClassBenchmarks.BenchmarkDeletedEventHandler(OnBenchmarkDeleted);
          compareForm.ShowDialog();
        }
      }
      else
      {
        throw new InvalidOperationException("Need at least two files");
      }      
    }

    private void OnBenchmarkDeleted()
    {
      // Deleting a benchmark marks the project as modified unless IsKtmProjectBuilder is set on
      // the shared view model.
      if (!ServiceLocator.GetService<ISharedViewModel>().IsKtmProjectBuilder) 
      {
        Messenger.Default.Send(new ProjectModifiedMessage());
      }
    }

    /// <summary>
    /// The image is written by CaptureScreen in PNG format to path, and scale and quality are not
    /// read. The method returns true when an image was saved, and false when the user interrupts
    /// the capture or an exception occurs.
    /// </summary>
    public bool SaveAsJpgImage(bool onlyPane, string path, double scale = 1.0d, int quality = 75)
    {
      try
      {

        _captureSavePath = path;
        // Pane mode captures this pane without user input; the other branch lets the user drag a
        // rectangle anywhere on the virtual screen.
        if (onlyPane)
        {
          _captureFinished = false;
          // Queued at ContextIdle so the capture runs after pending layout and rendering; the 500
          // ms sleep adds further delay while the wait cursor is shown.
          Dispatcher.BeginInvoke(new Action(() =>
          {
            Cursor = Cursors.Wait;            
            ForceCursor = true;
            System.Threading.Thread.Sleep(500);
            int x, y, width, height;                        
            ServiceLocator.GetService<IMainView>().GetPaneScreenRectangle("ClassificationBenchmarkPane", out x, out y, out width, out height);
            int topToolboxHeight = ServiceLocator.GetService<IClassificationBenchmarkView>().GetTopToolboxHeight();
            // The top toolbox is cut off: a pane at y = 100 with height 600 and a 40-high toolbox
            // is captured from y = 140 with height 560.
            CaptureScreen(x, y + topToolboxHeight, width, height - topToolboxHeight);
            Cursor = Cursors.Arrow;
            ForceCursor = false;
            _captureFinished = true;

          }), DispatcherPriority.ContextIdle);

          // Empty ContextIdle invokes pump the dispatcher until the queued capture sets
          // _captureFinished, which makes the method return only after the file is written.
          while (!_captureFinished)
          {
            Dispatcher.Invoke(new Action(() => { }), DispatcherPriority.ContextIdle);
          }
          _captureFinished = false;
          return true;
        }

        // The user is told how to select the area before the overlay covers the screen.
        ServiceLocator.GetService<IDialogService>().ShowMessageBox(
          ClassificationBenchmarkControl_lng.CBench_ScreenShot,
          MessageBoxButton.OK, MessageBoxImage.Asterisk);

        // Because the overlay's opacity is 0.2, the screen stays visible under the dark layer, and
        // it spans the whole virtual screen so that any monitor can be selected.
        _captureWindow = new Window
        {
          Content = new Canvas(),
          WindowState = WindowState.Normal,
          WindowStyle = WindowStyle.None,
          WindowStartupLocation = WindowStartupLocation.Manual,
          Left = 0,
          Top = 0,
          Width = SystemParameters.VirtualScreenWidth,
          Height = SystemParameters.VirtualScreenHeight,
          Opacity = 0.2,
          AllowsTransparency = true,
          Background = new SolidColorBrush(Colors.Black)
        };
        _captureWindow.PreviewMouseMove += WindowMouseMove;
        _captureWindow.PreviewMouseDown += WindowMouseDown;
        // Capturing the mouse keeps drag events coming to the overlay even over other windows.
        _captureWindow.Activated += (sender, args) => { _captureWindow.CaptureMouse(); };
        // Deactivation, focus loss and any key press end the capture as interrupted.
        // FinishCapturing ignores them until a drag has started.
        _captureWindow.Deactivated += (sender, args) =>
        {
          _captureWindow.ReleaseMouseCapture();
          FinishCapturing(true);
        };
        _captureWindow.LostFocus += (sender, args) =>
        {
          _captureWindow.ReleaseMouseCapture();
          FinishCapturing(true);
        };

        _captureWindow.Cursor = Cursors.Cross;

        _captureWindow.PreviewKeyDown += (sender, args) =>
        {
          FinishCapturing(true);
        };

        // ShowDialog blocks until FinishCapturing closes the overlay, and the loop below then
        // pumps the dispatcher while it is still visible.
        _interrupted = false;
        _captureWindow.ShowDialog();

        while (_captureWindow.IsVisible)
        {
          Dispatcher.Invoke(new Action(() => { }), DispatcherPriority.ContextIdle);
        }
        return !_interrupted;
      }
      catch
      {
        // Any failure, including one from CaptureScreen or from saving the file, is reported only
        // as false.
        return false;
      }
    }

    /// <summary>
    /// The drag start is recorded in overlay coordinates, which are used as screen DIPs because the
    /// overlay sits at 0,0.
    /// </summary>
    private void WindowMouseDown(object sender, MouseButtonEventArgs e)
    {
      _isMouseDown = true;
      _mouseX = e.GetPosition(null).X;
      _mouseY = e.GetPosition(null).Y;
    }

    /// <summary>
    /// The selection rectangle is rebuilt on every move. Release is detected on the next move event
    /// that reports the left button up, and only then is the area captured.
    /// </summary>
    private void WindowMouseMove(object sender, MouseEventArgs e)
    {
      if (_isMouseDown)
      {
        double widht = e.GetPosition(null).X;
        double height = e.GetPosition(null).Y;
        Rectangle selector = new Rectangle();
        var color = new Color();
        color.A = 123;
        color.R = 255;
        color.B = 255;
        color.G = 255;
        var meter = new SolidColorBrush(color);
        var paint = new SolidColorBrush(Colors.Black);
        selector.Stroke = paint;
        selector.Fill = meter;
        selector.StrokeThickness = 2;
        // Absolute differences make the size independent of drag direction: a start of (300, 200)
        // and a current point of (100, 50) give a 200 by 150 rectangle.
        selector.Width = Math.Abs(widht - _mouseX);
        selector.Height = Math.Abs(height - _mouseY);
        // The canvas is emptied first, so only the latest rectangle is shown.
        var canvas = _captureWindow.Content as Canvas;
        if (canvas != null)
        {
          canvas.Children.Clear();
          canvas.Children.Add(selector);
        }
        Canvas.SetLeft(selector, _mouseX);
        Canvas.SetTop(selector, _mouseY);
        // Content is still non-null here; CaptureScreen sets it to null, so a capture that has
        // begun is not repeated by later moves.
        if (e.LeftButton == MouseButtonState.Released && _captureWindow.Content != null)
        {
          if (canvas != null)
          {
            canvas.Children.Clear();
          }
          // The dragged area is captured in any drag direction, from its upper left corner.
          if (dip2pxX(selector.Width) <= 0 || dip2pxY(selector.Height) <= 0)
          {
            // A selection smaller than one pixel in either direction ends the capture as
            // interrupted, which makes SaveAsJpgImage return false.
            FinishCapturing(true);
            return;
          }
          // For the example above, the capture starts at (100, 50) with size 200 by 150 DIPs.
          CaptureScreen(Math.Min(_mouseX, widht), Math.Min(_mouseY, height), selector.Width, selector.Height);
          FinishCapturing(false);
        }
      }
    }

    /// <summary>
    /// Ends the overlay session and records whether it was interrupted, which SaveAsJpgImage
    /// returns negated.
    /// </summary>
    private void FinishCapturing(bool interrupted)
    {
      // The guard makes repeated calls do nothing: closing the window raises Deactivated, which
      // calls this method again after _isMouseDown has been cleared.
      if (_captureWindow == null || _captureWindow.Visibility == Visibility.Collapsed || !_isMouseDown)
      {
        return;
      }
      _mouseX = _mouseY = 0;
      _isMouseDown = false;
      _captureWindow.PreviewMouseDown -= WindowMouseDown;
      _captureWindow.PreviewMouseMove -= WindowMouseMove;
      _interrupted = interrupted;
      try
      {
        // Errors from closing the overlay are ignored, so the interrupted flag set above still
        // decides the result.
        _captureWindow.Close();
      }
      catch
      {
      }
    }

    /// <summary>
    /// Screen coordinates and size are given in DIPs and converted to device pixels before copying,
    /// and the image is written to _captureSavePath.
    /// </summary>
    public void CaptureScreen(double x, double y, double width, double height)
    {
      // The overlay is emptied and hidden before copying so that neither its dark layer nor the
      // selection rectangle appears in the image.
      if (_captureWindow != null)
      {
        _captureWindow.Content = null;
        _captureWindow.Background = new SolidColorBrush(Colors.Transparent);
        _captureWindow.Visibility = Visibility.Hidden;
        _captureWindow.UpdateLayout();
      }
      // At 144 DPI a 200 by 150 DIP area at (100, 50) becomes 300 by 225 pixels at (150, 75).
      var posx = dip2pxX(x);
      var posy = dip2pxY(y);
      var tw = dip2pxX(width);
      var th = dip2pxY(height);
      // A zero width or height makes the Bitmap constructor throw, and the exception goes to the
      // caller.
      using (var bmp = new Bitmap(tw, th, System.Drawing.Imaging.PixelFormat.Format32bppArgb))
      using (var graphics = Graphics.FromImage(bmp))
      {
        graphics.CopyFromScreen(posx, posy, 0, 0, new System.Drawing.Size(tw, th));
      
        bmp.Save(_captureSavePath, System.Drawing.Imaging.ImageFormat.Png);
      }
    }

    /// <summary>
    /// Scales by the horizontal DPI over 96 and truncates: at 120 DPI, 200 DIPs become 250 pixels.
    /// DPI is read again on every call.
    /// </summary>
    private int dip2pxX(double dip)
    {
      float dpiX;
      float dpiY;
      GetDPI(out dpiX, out dpiY);
      return (int)((double)dip * ((double)dpiX / 96));
    }

    /// <summary>
    /// Same conversion using the vertical DPI.
    /// </summary>
    private int dip2pxY(double dip)
    {
      float dpiX;
      float dpiY;
      GetDPI(out dpiX, out dpiY);
      return (int)((double)dip * ((dpiY / 96)));
    }

    /// <summary>
    /// Reads the DPI from a Graphics created for the whole screen. If that fails it falls back to
    /// 96, where DIPs and pixels are equal.
    /// </summary>
    public static void GetDPI(out float dpiX, out float dpiY)
    {
      try
      {
        using (var g = Graphics.FromHwnd(System.IntPtr.Zero))
        {
          dpiX = g.DpiX;
          dpiY = g.DpiY;
        }
      }
      catch
      {
        dpiX = 96;
        dpiY = 96;
      }
    }

    /// <summary>
    /// Returns the hosted matrix, which is null when the control was created in design mode.
    /// </summary>
    public AxCscErrorMatrix GetMatrix()
    {
      return _ctrl;
    }
  }
}
