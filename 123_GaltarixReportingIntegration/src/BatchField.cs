namespace Galtarix.Reporting.Integration
{
    /// <summary>
    /// A batch-level field as a name and a text value.
    /// </summary>
    internal class BatchField : IBatchField
    {
        public string Name { get; set; }
        public string Value { get; set; }
    }
}
