/*
 * Displays a workstation's name, site name, last call time and call info, copying them into labels
 * when Workstation is assigned.
 */
using System.Windows.Forms;

namespace Galtarix.Reporting.Configuration.Server
{
    public partial class ctlClient : UserControl
    {
        public ctlClient()
        {
            InitializeComponent();
        }

        private clsWorkstation _workstation;

        public clsWorkstation Workstation
        {
            get { return _workstation; }
            // Value and its Site must not be null; labels don't follow later changes to the
            // workstation until it is reassigned.
            set
            {
                _workstation = value;
                this.lblComputerNameValue.Text = _workstation.Name;
                this.lblLocationValue.Text = _workstation.Site.Name;
                this.lblLastCallTimeValue.Text = _workstation.CallDate.ToString();
                this.lblLastCallInfoValue.Text = _workstation.CallInfo;
            }
        }

    }
}
