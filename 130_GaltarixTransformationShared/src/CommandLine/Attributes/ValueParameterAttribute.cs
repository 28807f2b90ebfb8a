/*
 * Marks a property as the zero-based positional argument at Index among non-switch arguments;
 * Default applies when that position is absent.
 */
using System;

namespace Galtarix.Transformation.Shared.CommandLine.Attributes
{
    [AttributeUsage(AttributeTargets.Property)]
    public class ValueParameterAttribute : Attribute
    {
        public int Index { get; set; }

        public object Default { get; set; }
    }
}
