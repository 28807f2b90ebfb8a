using System;
using System.Collections.Generic;
using Galtarix.Locator.ZoneWizard.Interactions;
using Galtarix.Locator.ZoneWizard.Interfaces;

namespace Galtarix.Locator.ZoneWizard
{
  /// <summary>
  /// Factory class for managing the IoC container.
  /// </summary>
  public class IocFactory
  {
    #region Private members

    /// <summary>
    /// Our Dependency Container
    /// </summary>
    private static Dictionary<Type, object> _mappings;
    #endregion

    #region Constructor

    /// <summary>
    /// Initializes a new instance of the <see cref="IocFactory" /> class.
    /// </summary>
    public IocFactory()
    {
    }

    /// <summary>
    /// Initializes the <see cref="IocFactory"/> class.
    /// </summary>
    static IocFactory()
    {
      // The static constructor fills in the defaults before any Resolve or Set can run.
      Reset();
    }
    #endregion

    public static void Reset()
    {
      // Reset replaces the whole dictionary, so instances registered through Set are dropped and
      // only the defaults remain.
      _mappings = new Dictionary<Type, object>();

      // Populate the IOC containers
      Set<IImageConverter>(new CscImageConverter());
      Set<IZoneDetection>(new ZoneDetection());
    }

    /// <summary>
    /// Resolves an object for specified type from the IoC container.
    /// </summary>
    /// <typeparam name="T">Type of the requested object.</typeparam>
    /// <returns>The object of the requested type.</returns>
    public static T Resolve<T>()
    {
      // An unregistered type throws KeyNotFoundException. Lookup is by the exact type T, never by
      // a base type or an interface of a registered object.
      return (T)_mappings[typeof(T)];
    }

    /// <summary>
    /// Sets the provided service which will be resolved when calling <see cref="Resolve{T}"/> for the specified interface.
    /// </summary>
    /// <typeparam name="TInterface">Interface expected to be resolved.</typeparam>
    /// <param name="implementation">Instance that will be returned by <see cref="Resolve{T}"/></param>
    public static void Set<TInterface>(TInterface implementation)
    {
      // Setting the same type again replaces the earlier instance. Every Resolve returns that one
      // shared instance.
      _mappings[typeof(TInterface)] = implementation;
    }
  }
}
