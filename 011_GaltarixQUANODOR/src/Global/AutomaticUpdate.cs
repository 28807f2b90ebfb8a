/*
 * Holds whether automatic updates run, their kind and their times, and copies, compares and stores
 * them as one XML element. Save writes the flag, the type as an integer and one UpdateAt element
 * per time, with Day, Hour and Min attributes. Load reads that same shape back and rebuilds the
 * time list from scratch. The copy and Equals both walk the time list entry by entry, so two
 * settings match only when they have the same times in the same order.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;
using System.Xml;

namespace Galtarix.QUANODOR.Global
{
    /// <summary>
    /// Kapselt die Einstellungen für automatische Updates: die Art und die Zeitpunkte.
    /// Hourly uses Hour and Min of the first entry as the interval, daily the hour of the first
    /// entry, weekly one entry per day.
    /// </summary>
    [DataContract]
    public class AutomaticUpdate
    {
        /// <summary>
        /// Save writes this name and Load stops at its end tag, so both depend on the same value.
        /// </summary>
        private const string ElementName = "AutomaticUpdateSettings";

        [DataMember(Order = 1)]
        public bool UseAutomaticUpdate { get; set; }
        [DataMember(Order = 2)]
        public eAutomaticUpdateType UpdateType { get; set; }
        [DataMember(Order = 3)]
        public List<DayAndHour> UpdateAt { get; set; }

        public AutomaticUpdate()
        {
            UseAutomaticUpdate = false;
            UpdateType = eAutomaticUpdateType.eDaily;
            UpdateAt = new List<DayAndHour>();
        }

        public AutomaticUpdate(AutomaticUpdate source)
        {
            UseAutomaticUpdate = source.UseAutomaticUpdate;
            UpdateType = source.UpdateType;
            // A null source list becomes an empty one here, so the copy never has a null UpdateAt;
            // Equals between that copy and its source then returns false.
            UpdateAt = new List<DayAndHour>();
            if (source.UpdateAt != null)
            {
                foreach (DayAndHour item in source.UpdateAt)
                {
                    // Each entry is rebuilt from its Day, Hour and Min instead of being shared, so
                    // the copy owns its entries.
                    UpdateAt.Add(new DayAndHour(item.Day, item.Hour, item.Min));
                }
            }
        }

        public override bool Equals(object val)
        {
            AutomaticUpdate toCompare = val as AutomaticUpdate;
            if (toCompare == null)
            {
                return false;
            }
            // Entries are compared pairwise with DayAndHour's default equality; lists of different
            // length never match.
            bool sameTimes = (UpdateAt == null || toCompare.UpdateAt == null) ? UpdateAt == toCompare.UpdateAt : UpdateAt.SequenceEqual(toCompare.UpdateAt);
            return UseAutomaticUpdate == toCompare.UseAutomaticUpdate && UpdateType == toCompare.UpdateType && sameTimes;
        }

        public override int GetHashCode()
        {
            // The times are left out, but equal objects share the flag and the type, so the hash
            // still agrees with Equals.
            return HashCodeCalculator.CalculateHashCode(new List<Object> { UseAutomaticUpdate, UpdateType });
        }

        /// <summary>
        /// Writes the settings as one element of the database settings file.
        /// </summary>
        public void Save(XmlWriter writer)
        {
            writer.WriteStartElement(ElementName);
            writer.WriteElementString("UseAutomaticUpdate", XmlConvert.ToString(UseAutomaticUpdate));
            writer.WriteElementString("UpdateType", ((int)UpdateType).ToString());
            if (UpdateAt != null)
            {
                foreach (DayAndHour item in UpdateAt)
                {
                    writer.WriteStartElement("UpdateAt");
                    // Day is written as the DayOfWeek number (for example, 1 for Monday), and Load
                    // casts it back.
                    writer.WriteAttributeString("Day", ((int)item.Day).ToString());
                    writer.WriteAttributeString("Hour", item.Hour.ToString());
                    writer.WriteAttributeString("Min", item.Min.ToString());
                    writer.WriteEndElement();
                }
            }
            writer.WriteEndElement();
        }

        /// <summary>
        /// Reads the element that Save wrote; the reader stands on its start tag and is left on
        /// its end tag.
        /// </summary>
        public void Load(XmlReader reader)
        {
            // Only the time list is reset, so an empty element leaves the flag and the type as
            // they were.
            UpdateAt = new List<DayAndHour>();
            // A self-closing element has no end tag to wait for, so the reader stays on it.
            if (reader.IsEmptyElement)
            {
                return;
            }
            // Reading stops at this element's end tag, or at the end of the input if Read returns
            // false.
            while (reader.Read() && !(reader.NodeType == XmlNodeType.EndElement && reader.Name == ElementName))
            {
                if (reader.NodeType != XmlNodeType.Element)
                {
                    continue;
                }
                switch (reader.Name)
                {
                    case "UseAutomaticUpdate":
                        UseAutomaticUpdate = XmlConvert.ToBoolean(reader.ReadString());
                        break;
                    case "UpdateType":
                        // The cast does not check the number, so a value with no named member is
                        // kept as it is.
                        UpdateType = (eAutomaticUpdateType)int.Parse(reader.ReadString());
                        break;
                    case "UpdateAt":
                        // The attributes are read while the reader is on the start tag; a missing
                        // attribute makes int.Parse throw and ends the load.
                        UpdateAt.Add(new DayAndHour((DayOfWeek)int.Parse(reader.GetAttribute("Day")),
                            int.Parse(reader.GetAttribute("Hour")), int.Parse(reader.GetAttribute("Min"))));
                        break;
                }
            }
        }
    }
}
