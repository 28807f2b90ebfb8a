using System;
using System.Collections.Generic;

namespace Galtarix.QUANODOR.Global
{
    /// <summary>
    /// Kapselt die Werte eines Zeitpunktes (Tag, Stunde und Minute)
    /// </summary>
    [System.Runtime.Serialization.DataContractAttribute]
    public class DayAndHour
    {
        /// <summary>
        /// Der Tag
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute(Order = 0)]
        public DayOfWeek Day { get; set; }
        /// <summary>
        /// Die Stunde
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute(Order = 1)]
        public int Hour { get; set; }
        /// <summary>
        /// Die Minute
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute(Order = 2)]
        public int Min { get; set; }

        /// <summary>
        /// Initialisiert eine neue Instanz der DayAndHour-Klasse.
        /// </summary>
        /// <param name="day">Der Tag</param>
        /// <param name="hour">Die Stunde</param>
        /// <param name="min">Die Minute</param>
        public DayAndHour(DayOfWeek day, int hour, int min)
        {
            Day = day;
            Hour = hour;
            Min = min;
        }

        /// <summary>
        /// Vergleicht dieses Objekt mit einem anderen Objekt
        /// </summary>
        /// <param name="val">Das Objekt mit welchem dieses Objekt verglichen werden soll</param>
        /// <returns>Ist der Wert True, so sind beide Objekte gleich, andernfalls sind diese ungleich</returns>
        public override bool Equals(object val)
        {
            // Versuch des Castens
            DayAndHour toCompare = val as DayAndHour;
            // Both null and an object of another type compare unequal.
            if (toCompare == null)
            {
                return false;
            }
            else if (Object.ReferenceEquals(toCompare, this))
            {
                return true;
            }
            else
            {
                // The same members feed GetHashCode, so equal objects get equal hash codes; a
                // member added to one place has to be added to the other.
                return Day == toCompare.Day && Hour == toCompare.Hour && Min == toCompare.Min;
            }
        }

        /// <summary>
        /// Erzeugt einen HashCode 
        /// </summary>
        /// <returns>Der HashCode für dieses Objekt</returns>
        public override int GetHashCode()
        {
            // Day is boxed as the enum, so the hash depends on how HashCodeCalculator treats enum
            // values.
            List<Object> objects = new List<object> { Day, Hour, Min };
            return HashCodeCalculator.CalculateHashCode(objects);
        }
    }
}
