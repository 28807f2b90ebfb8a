namespace InstallSvc.My
{
    /// <summary>
    /// The My entry point that the Visual Basic compiler generates for a console program; the
    /// program reads My.Computer (registry and file system).
    /// </summary>
    [global::Microsoft.VisualBasic.CompilerServices.StandardModule]
    internal sealed class MyProject
    {
        private static readonly MyComputer _computer = new MyComputer();

        internal static MyComputer Computer
        {
            get { return _computer; }
        }
    }
}
