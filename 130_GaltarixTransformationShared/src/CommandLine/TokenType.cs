namespace Galtarix.Transformation.Shared.CommandLine
{
    /// <summary>
    /// A switch such as "/o" or a positional value.
    /// </summary>
    public enum TokenType
    {
        Option,
        Value
    }
}
