namespace Galtarix.ProjectBuilder.Core.Classes.General
{
    /// <summary>
    /// A column of an IDataMatrix: its name (the header) and least width.
    /// </summary>
    public class MatrixColumn
    {
        public string Name { get; set; }

        public double MinWidth { get; set; }
    }
}
