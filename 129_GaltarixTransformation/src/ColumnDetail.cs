/*
 * A plain settable record of a column's name, lock flag, integer width and value type, with the
 * ColumnType enum that ColumnDefinition shares.
 */
namespace Galtarix.Transformation
{
    public class ColumnDetail
    {
        public enum ColumnType
        {
            Default = 0,
            Number = 1,
            Date = 2,
            Percent = 3
        };

        public string Name {get; set;}

        public bool Lock {get; set;}

        public int Width {get; set;}

        public ColumnType Type {get;set;}
    }
}
