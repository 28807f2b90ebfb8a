using System.Drawing;
using System.Windows.Forms;
using System.Windows.Forms.Integration;
using Galtarix.Annotations.Components;
using Galtarix.DocumentReview.Classes;
using Galtarix.Memphis.Viewer;
using Infragistics.Win.Misc;
using Infragistics.Win.UltraWinDock;

namespace Galtarix.DocumentReview
{
    public partial class ctlDocumentReview
    {
        /// <summary>
        /// The control's layout: the problem of the selection at the top, the review tree (WPF, in an ElementHost)
        /// filling the rest, and the page viewer in a dock area at the right (its pane can float, see
        /// FloatDocument); the annotations are shown on the viewer.
        /// </summary>
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            var viewerArea = new DockAreaPane(DockedLocation.DockedRight, System.Guid.NewGuid());
            var problemArea = new DockAreaPane(DockedLocation.DockedTop, System.Guid.NewGuid());
            elementHost1 = new ElementHost();
            docReviewTree1 = new DocReviewTree();
            ultraDockManager1 = new UltraDockManager(components);
            _UserControl1AutoHideControl = new AutoHideControl();
            _UserControl1UnpinnedTabAreaTop = new UnpinnedTabArea();
            _UserControl1UnpinnedTabAreaBottom = new UnpinnedTabArea();
            _UserControl1UnpinnedTabAreaLeft = new UnpinnedTabArea();
            _UserControl1UnpinnedTabAreaRight = new UnpinnedTabArea();
            PanelViewer = new UltraPanel();
            PanelProblem = new UltraPanel();
            lblProblem = new UltraLabel();
            panel3 = new UltraPanel();
            windowDockingArea1 = new WindowDockingArea();
            dockableWindow1 = new DockableWindow();
            windowDockingArea2 = new WindowDockingArea();
            dockableWindow2 = new DockableWindow();
            ctlDocViewer = new AxMpsViewer();
            annotationProvider1 = new AnnotationProvider(components);
            ((System.ComponentModel.ISupportInitialize)ultraDockManager1).BeginInit();
            SuspendLayout();

            // the page viewer, docked at the right
            ctlDocViewer.Dock = DockStyle.Fill;
            ctlDocViewer.Name = "ctlDocViewer";
            PanelViewer.Controls.Add(ctlDocViewer);
            PanelViewer.Dock = DockStyle.Fill;
            PanelViewer.Name = "PanelViewer";
            dockableWindow1.Controls.Add(PanelViewer);
            dockableWindow1.Dock = DockStyle.Fill;
            dockableWindow1.Owner = ultraDockManager1;
            windowDockingArea1.Controls.Add(dockableWindow1);
            windowDockingArea1.Dock = DockStyle.Right;
            windowDockingArea1.Owner = ultraDockManager1;
            windowDockingArea1.Size = new Size(420, 600);
            viewerArea.DockingArea = windowDockingArea1;
            viewerArea.Panes.Add(new DockableControlPane(System.Guid.NewGuid(), System.Guid.Empty, PanelViewer));

            // the problem of the selected node, docked at the top
            lblProblem.Dock = DockStyle.Fill;
            lblProblem.Name = "lblProblem";
            PanelProblem.Controls.Add(lblProblem);
            PanelProblem.Dock = DockStyle.Fill;
            PanelProblem.Name = "PanelProblem";
            dockableWindow2.Controls.Add(PanelProblem);
            dockableWindow2.Dock = DockStyle.Fill;
            dockableWindow2.Owner = ultraDockManager1;
            windowDockingArea2.Controls.Add(dockableWindow2);
            windowDockingArea2.Dock = DockStyle.Top;
            windowDockingArea2.Owner = ultraDockManager1;
            windowDockingArea2.Size = new Size(800, 44);
            problemArea.DockingArea = windowDockingArea2;
            problemArea.Panes.Add(new DockableControlPane(System.Guid.NewGuid(), System.Guid.Empty, PanelProblem));

            ultraDockManager1.DockAreas.Add(viewerArea);
            ultraDockManager1.DockAreas.Add(problemArea);
            ultraDockManager1.HostControl = this;

            // the review tree
            elementHost1.Child = docReviewTree1;
            elementHost1.Dock = DockStyle.Fill;
            elementHost1.Name = "elementHost1";
            panel3.Controls.Add(elementHost1);
            panel3.Dock = DockStyle.Fill;
            panel3.Name = "panel3";

            // the places of unpinned panes (none are unpinned)
            foreach (var area in new[] { _UserControl1UnpinnedTabAreaTop, _UserControl1UnpinnedTabAreaBottom, _UserControl1UnpinnedTabAreaLeft, _UserControl1UnpinnedTabAreaRight })
            {
                area.Owner = ultraDockManager1;
                area.Size = Size.Empty;
            }
            _UserControl1UnpinnedTabAreaTop.Dock = DockStyle.Top;
            _UserControl1UnpinnedTabAreaBottom.Dock = DockStyle.Bottom;
            _UserControl1UnpinnedTabAreaLeft.Dock = DockStyle.Left;
            _UserControl1UnpinnedTabAreaRight.Dock = DockStyle.Right;
            _UserControl1AutoHideControl.Owner = ultraDockManager1;
            _UserControl1AutoHideControl.Visible = false;

            annotationProvider1.Viewer = ctlDocViewer;

            Controls.Add(panel3);
            Controls.Add(windowDockingArea1);
            Controls.Add(windowDockingArea2);
            Controls.Add(_UserControl1AutoHideControl);
            Controls.Add(_UserControl1UnpinnedTabAreaTop);
            Controls.Add(_UserControl1UnpinnedTabAreaBottom);
            Controls.Add(_UserControl1UnpinnedTabAreaLeft);
            Controls.Add(_UserControl1UnpinnedTabAreaRight);
            Name = "ctlDocumentReview";
            Size = new Size(800, 600);
            ((System.ComponentModel.ISupportInitialize)ultraDockManager1).EndInit();
            ResumeLayout(false);
        }
    }
}
