/*
 * EventArgs subclass that passes a CscImage to event handlers through a public, settable field.
 */
using System;
using Galtarix.Cascade.Image;

namespace Galtarix.DocumentReview
{
    public class SaveImageEventArgs:EventArgs
    {
        public CscImage Image;
    }
}
