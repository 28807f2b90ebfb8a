/*
 * Internal zoom contract with a settable scale and an event raised when ContentScale changes.
 */
using System;

namespace Galtarix.Shared.WPF.ZoomAndPan
{
  internal interface IZoomable
  {
    event EventHandler ContentScaleChanged;
    double ContentScale { get; set; }
  }
}
