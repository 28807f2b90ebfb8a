namespace Galtarix.QUANODOR.AdministrationUI
{
    partial class CertificatePasswordDialog
    {
        private void InitializeComponent()
        {
            this.SuspendLayout();
            // 
            // CertificatePasswordDialog
            // 
            this.Name = "CertificatePasswordDialog";
            this.ResumeLayout(false);
        }
    }
}
