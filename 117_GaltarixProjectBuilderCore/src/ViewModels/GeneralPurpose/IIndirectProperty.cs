/*
 * Declares the kinds of editable property and the contract for an indirect property: a named,
 * typed value with editability flags, optional choices or a min/max range, replaceable getter and
 * setter delegates, and Apply and Refresh.
 */
using System;
using System.Collections.Generic;

namespace Galtarix.ProjectBuilder.Core.ViewModels.GeneralPurpose
{
    public enum PropertyTypes
    {
        /// <summary>
        /// Each alias shares the value of the name it equals, so Bool and Boolean are both 0 and
        /// Slider and Range both 3, and comparing them gives true. ToString on such a value may
        /// return either name.
        /// </summary>
        Boolean, Value, Choices, Range,
        // The names under which the property grid picks the editor of each kind.
        Bool = Boolean, String = Value, Combo = Choices, Slider = Range
    }

    public interface IIndirectProperty : IComparable
    {
        string Name { get; }
        bool IsEditable { get; set; }
        bool IsDerived { get; set; }
        bool IsEditableInSummary { get; set; }
        void Apply();
        void Refresh();
        object Value { get; set; }
        PropertyTypes Type { get; }
        object SourceObject { get; }

        void SetChoices(IEnumerable<object> choices);
        void SetRangeMin(double min);
        void SetRangeMax(double max);
        void OverrideSetter(Action<object> setter);
        void OverrideGetter(Func<object> getter);
        IIndirectProperty CreateCompatible();
        Type GetValueType();
        object GetDefault();
        double Min { get; }
        double Max { get; }
        IEnumerable<object> Choices { get; }
    }
}
