/*
 * Keeps a sliding time window of signed integer events and reports their mean or their rate per
 * hour. Each insert appends a timestamped item and adds its value to a running sum. Each read
 * first drops items older than the window, then divides the sum. One mutex serializes inserts and
 * reads, and exceptions inside them are swallowed, so a failed read returns 0.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;

namespace Galtarix.QUANODOR.Shared
{
    public class FloatingAverageCounter
    {
        #region Attributes

        /// <summary>
        /// Guards m_vItems, m_SumCount and m_DateTimeFirstItem, and is taken by every public
        /// operation.
        /// </summary>
        Mutex m_PerfmonMutex;
        /// <summary>
        /// Ordered oldest first, since items are appended with the current time.
        /// </summary>
        LinkedList<FloatingAverageCounterItem> m_vItems;
        /// <summary>
        /// Sum of the values of the items still in the list.
        /// </summary>
        int m_SumCount;
        /// <summary>
        /// Timestamp of the oldest item; the window is measured from it.
        /// </summary>
        DateTime m_DateTimeFirstItem;
        TimeSpan m_Intervall;

        #endregion // Attributes

        #region Construction

        public FloatingAverageCounter(TimeSpan intervall)
        {
            m_vItems = new LinkedList<FloatingAverageCounterItem>();
            m_SumCount = 0;
            m_Intervall = intervall;
            m_DateTimeFirstItem = DateTime.Now;
            m_PerfmonMutex = new Mutex(false);
        }

        #endregion // Construction

        #region Operations
        public void Increment()
        {
            InsertItem(1);
        }

        public void Decrement()
        {
            InsertItem(-1);
        }

        public void InsertItem(Int32 value)
        {
            m_PerfmonMutex.WaitOne();

            try
            {

                DateTime dateTimeNow = DateTime.Now;
                var item = new FloatingAverageCounterItem(value, dateTimeNow);
                if (m_vItems.Count == 0)
                {
                    // An empty list restarts the window at this item.
                    m_DateTimeFirstItem = dateTimeNow;
                }
                m_vItems.AddLast(item);
                m_SumCount += value;

            }
            catch
            {
            }
            finally
            {
                m_PerfmonMutex.ReleaseMutex();
            }
        }

        public double GetFloatingAverageCounterPerHour()
        {
            double result = 0;
            m_PerfmonMutex.WaitOne();
            try
            {
                RemoveOldItems();

                // Example: a sum of 30 with the oldest item 600 seconds old gives 30 / 600 * 3600
                // = 180 per hour. Once every item has expired the sum is 0, so the result is 0.
                var timeSpan = DateTime.Now - m_DateTimeFirstItem;
                if (timeSpan.TotalSeconds != 0)
                {
                    result = m_SumCount / timeSpan.TotalSeconds * 3600; // The method's name's says per hour, so we need to convert the result to the Hours value.
                }

            }
            catch
            {
            }
            finally
            {
                m_PerfmonMutex.ReleaseMutex();
            }
            return result;
        }

        public double GetFloatingAverageCounter()
        {
            double result = 0;
            m_PerfmonMutex.WaitOne();
            
            try
            {
                RemoveOldItems();

                int intCount = m_vItems.Count;
                if (intCount > 0)
                {
                    // The mean of the values: three increments and one decrement give 2 / 4 = 0.5.
                    result = (double)m_SumCount / (double)intCount;
                }
            }
            catch
            {
            }
            finally
            {
                m_PerfmonMutex.ReleaseMutex();
            }

            return result;
        }

        /// <summary>
        /// Callers must hold the mutex. Example with a one-hour window: items at 0, 30 and 70
        /// minutes, read at 75 minutes. The first item is 75 minutes old and is removed; the next
        /// is 45 minutes old, so the loop stops.
        /// </summary>
        private void RemoveOldItems()
        {
            bool isNoOldItem = false;
            FloatingAverageCounterItem item = null;

            do
            {
                if (m_vItems.Count > 0 && DateTime.Now - m_DateTimeFirstItem > m_Intervall)
                {
                    item = m_vItems.First();
                    m_SumCount -= item.Value;

                    m_vItems.RemoveFirst();

                    if (m_vItems.Count > 0)
                    {
                        item = m_vItems.First();
                        m_DateTimeFirstItem = item.TimeStamp;
                    }
                }
                else
                {
                    isNoOldItem = true;
                }
            } while (!isNoOldItem);
        }
        #endregion // Operations
    }

    /// <summary>
    /// Immutable pair of a value and the time it was inserted.
    /// </summary>
    public class FloatingAverageCounterItem
    {
        #region  Properties

        public Int32          Value     { get; private set; }
        public DateTime       TimeStamp { get; private set; }

        #endregion // Properties

        public FloatingAverageCounterItem (Int32 value, DateTime timestamp)
        {
            Value     = value;
            TimeStamp = timestamp;
        }
    }
}
