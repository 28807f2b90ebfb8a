namespace Galtarix.Care2
{
    /// <summary>
    /// The engine's string types: the client's search string types by name, and eString for a record's text items.
    /// </summary>
    public enum eStrType
    {
        Auto,
        Short,
        IntNum,
        RealNum,
        Date,
        Phone,
        Code,
        Alfa,
        AlfaNum,
        Const,
        Uri,
        XmlBeginTag,
        XmlEndTag,
        Invalid,
        Default,
        eString
    }
}
