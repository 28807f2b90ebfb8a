/*
 * Shows a clsWorkstations collection as a one-level, read-only virtual TreeList. Setting
 * Workstations binds the collection and refreshes the tree. The handlers then supply the root's
 * workstation children and each row's cells: the clsWorkstation object for the name, its Site's
 * Name and its CallDate. Every column has AllowEdit false.
 */
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraTreeList;

using DevExpress.XtraTreeList.Columns;

namespace Galtarix.Reporting.Configuration.Server
{
    public partial class ctlWorkstations : UserControl
    {
        /// <summary>
        /// Bound collection; null until Workstations is set.
        /// </summary>
        private clsWorkstations _workstations;

        public ctlWorkstations()
        {
            InitializeComponent();

        }

        public clsWorkstations Workstations
        {
            get
            {
                return _workstations;
            }

            set
            {
                _workstations= value;
                tlConfigurations.DataSource = _workstations;
                tlConfigurations.RefreshDataSource();
            }
        }

        /// <summary>
        /// Only the clsWorkstations root gets children, so workstation rows have none.
        /// </summary>
        private void tlConfigurations_VirtualTreeGetChildNodes(object sender, VirtualTreeGetChildNodesInfo e)
        {
            if (e.Node is clsWorkstations)
            {
                e.Children = (e.Node as clsWorkstations).Workstations.ToList();
            }
        }

        private void tlConfigurations_VirtualTreeGetCellValue(object sender, VirtualTreeGetCellValueInfo e)
        {
            switch (e.Column.Name)
            {
                // Passing the object itself makes the cell text come from clsWorkstation's
                // ToString.
                case "colComputerName":
                    if (e.Node is clsWorkstation)
                    {
                        e.CellData = (e.Node as clsWorkstation);
                    }
                    break;
                case "colLocation":
                    if (e.Node is clsWorkstation)
                    {
                        // Reads through Site, so a workstation needs a Site for this cell to be
                        // filled.
                        e.CellData = (e.Node as clsWorkstation).Site.Name;
                    }
                    break;
                case "colLastCallTime":
                    if (e.Node is clsWorkstation)
                    {
                        e.CellData = (e.Node as clsWorkstation).CallDate;
                    }
                    break;
            }
        }

        /// <summary>
        /// Left empty because no column allows editing, so nothing is written back.
        /// </summary>
        private void tlConfigurations_VirtualTreeSetCellValue(object sender, VirtualTreeSetCellValueInfo e)
        {

        }

    }
}
