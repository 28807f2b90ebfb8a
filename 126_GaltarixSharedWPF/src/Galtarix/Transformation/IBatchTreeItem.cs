namespace Galtarix.Transformation
{
  using System.Collections.Generic;
  using System.Linq.Expressions;

  /// <summary>
  /// Interface for a <see cref="BatchTreeView"/> item.
  /// </summary>
  public interface IBatchTreeItem
  {
    /// <summary>
    /// Method that returns the child nodes of the current item.
    /// </summary>
    /// <returns>The child nodes of the current item.</returns>
    ICollection<IBatchTreeItem> GetChildNodes();

    /// <summary>
    /// Gets or sets the tag for this node.
    /// This property is available to assist plug-in developers, but is not used by the Batch Manager.
    /// </summary>
    object Tag { get; set; }

    /// <summary>
    /// Recursively tests if any of the descendants has a given value for a given property.
    /// If true, a few properties can then be recursively set 
    /// by passing a LAMBDA expression for the property and the new value.
    /// </summary>
    /// <typeparam name="TProperty">The object type of the property being checked.</typeparam>
    /// <param name="propertyLambda">The property being checked.</param>
    /// <param name="value">The value the property should be checked for.</param>
    /// <returns>True if any descendant contains the expected property value.</returns>
    bool RecursiveAnyPropertyEquals<TProperty>(Expression<System.Func<TProperty>> propertyLambda, TProperty value);

    /// <summary>
    /// Recursively sets the value of a given property.
    /// Must only be used for a few properties. For example Active. And only when there is reason
    /// to believe that calling this function is faster than setting the property for every single 
    /// item individually in the calling code using LINQ.
    /// </summary>
    /// <typeparam name="TProperty">The object type of the property being checked.</typeparam>
    /// <param name="propertyLambda">The property being checked.</param>
    /// <param name="value">The new property value.</param>
    void RecursiveSetProperty<TProperty>(Expression<System.Func<TProperty>> propertyLambda, TProperty value);
  }
}
