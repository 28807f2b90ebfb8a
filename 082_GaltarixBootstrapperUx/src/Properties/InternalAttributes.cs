/*
 * Declares marker attributes that have no members, so each one carries only the targets its
 * AttributeUsage allows. Two of them, AspMvcPartialViewAttribute and AspMvcViewAttribute, derive
 * from PathReferenceAttribute, and the rest derive directly from System.Attribute.
 */
namespace Galtarix.Bootstrapper.Ux.Properties;

/// <summary>
/// Inherited = true lets a reflection query that asks for inherited attributes find this one on
/// overrides of a marked method.
/// </summary>
[System.AttributeUsage(System.AttributeTargets.Method, Inherited = true)]
public sealed class PureAttribute : System.Attribute
{
}

[System.AttributeUsage(System.AttributeTargets.Parameter)]
public sealed class AspMvcMasterAttribute : System.Attribute
{
}

[System.AttributeUsage(System.AttributeTargets.Parameter)]
public sealed class AspMvcModelTypeAttribute : System.Attribute
{
}

/// <summary>
/// The targets are OR-ed flags, so this attribute fits on a method or a parameter.
/// </summary>
[System.AttributeUsage((System.AttributeTargets.Method | System.AttributeTargets.Parameter))]
public sealed class AspMvcPartialViewAttribute : PathReferenceAttribute
{
}

/// <summary>
/// This one may go on a class as well as a method.
/// </summary>
[System.AttributeUsage((System.AttributeTargets.Class | System.AttributeTargets.Method))]
public sealed class AspMvcSupressViewErrorAttribute : System.Attribute
{
}

[System.AttributeUsage(System.AttributeTargets.Parameter)]
public sealed class AspMvcDisplayTemplateAttribute : System.Attribute
{
}

[System.AttributeUsage(System.AttributeTargets.Parameter)]
public sealed class AspMvcEditorTemplateAttribute : System.Attribute
{
}

[System.AttributeUsage((System.AttributeTargets.Method | System.AttributeTargets.Parameter))]
public sealed class AspMvcViewAttribute : PathReferenceAttribute
{
}

[System.AttributeUsage((System.AttributeTargets.Property | System.AttributeTargets.Parameter))]
public sealed class AspMvcActionSelectorAttribute : System.Attribute
{
}

/// <summary>
/// Like PureAttribute, this one is inheritable, and it applies to methods and parameters.
/// </summary>
[System.AttributeUsage((System.AttributeTargets.Method | System.AttributeTargets.Parameter), Inherited = true)]
public sealed class RazorSectionAttribute : System.Attribute
{
}
