/*
 * Keeps a sliding time window of integer samples and reports either their rate per hour or their
 * mean per sample. Each insert and each read takes the same process-local mutex, so calls from
 * several threads are serialized. An insert appends a timestamped item, adds its value to a
 * running sum and then trims items from the front that fall outside the window, so the sum stays
 * equal to the total of the kept items.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;

namespace Galtarix.Server.Scheduler.Interface
{
    class FloatingAverageCounterItem
    {
        public int Value { get; private set; }
        public DateTime TimeStamp { get; private set; }

        public FloatingAverageCounterItem( int value, DateTime timestamp )
        {
            this.Value = value;
            this.TimeStamp = timestamp;
        }
    }

    public class FloatingAverageCounter
    {
        #region attributes
        private readonly Mutex _perfmonMutex = null;
        private readonly LinkedList<FloatingAverageCounterItem> _items = null;
        /// <summary>
        /// Running total of the Value of each item currently in _items; it is changed only while
        /// _perfmonMutex is held.
        /// </summary>
        private int _sumCount = 0;
        /// <summary>
        /// Timestamp of the item at the head of the list; both the per-hour rate and the trimming
        /// measure elapsed time from it.
        /// </summary>
        private DateTime _dateTimeFirstItem = DateTime.Now;
        private readonly TimeSpan _interval = new TimeSpan();
        #endregion

        #region public methods and functions
        public FloatingAverageCounter( TimeSpan interval )
        {
            // create shared Mutex for AverageCount
            _items = new LinkedList<FloatingAverageCounterItem>();
            _sumCount = 0;
            _interval = interval;
            _dateTimeFirstItem = DateTime.Now;
            _perfmonMutex = new Mutex( false );
        }

        public void Increment()
        {
            InsertItem( 1 );
        }

        public void Decrement()
        {
            InsertItem( -1 );
        }

        /// <summary>
        /// Increment and Decrement pass 1 and -1; any other value, zero or negative included, is
        /// added the same way. Exceptions inside are swallowed, so the caller never sees a failure.
        /// </summary>
        public void InsertItem( int value )
        {
            _perfmonMutex.WaitOne();
            try {
                DateTime timestamp = DateTime.Now;
                FloatingAverageCounterItem item = new FloatingAverageCounterItem( value, timestamp );
                // An insert into an empty list starts the window at its own time.
                if( _items.Count == 0 ) {
                    _dateTimeFirstItem = timestamp;
                }
                _items.AddLast( item );
                _sumCount += value;
                RemoveOldItems();
            } catch {
            } finally {
                _perfmonMutex.ReleaseMutex();
            }
        }

        public double GetFloatingAverageCounterPerHour()
        {
            double floatingAverageCount = 0.0f;
            _perfmonMutex.WaitOne();
            try {
                TimeSpan ts = DateTime.Now - _dateTimeFirstItem;
                if( ts.TotalSeconds != 0 ) {
                    // Sum over seconds since the oldest kept item, scaled to an hour: a sum of 10
                    // with the oldest item 1800 seconds old gives 10 / 1800 * 3600 = 20. The zero
                    // check keeps an infinite or NaN result from being returned.
                    floatingAverageCount = ( ( _sumCount / ( double )ts.TotalSeconds ) * 3600.0 );
                }
            } catch {
            } finally {
                _perfmonMutex.ReleaseMutex();
            }
            return floatingAverageCount;
        }

        public double GetFloatingAverageCounter()
        {
            double floatingAverageCount = 0.0d;
            _perfmonMutex.WaitOne();
            try {
                int count = _items.Count();
                if( count > 0 ) {
                    // Mean value per kept item: three increments and one decrement in the window
                    // give a sum of 2 over 4 items, so 0.5; an empty list returns 0.
                    floatingAverageCount = ( _sumCount / ( double )count );
                }
            } catch {
            } finally {
                _perfmonMutex.ReleaseMutex();
            }
            return floatingAverageCount;
        }
        #endregion

        #region private methods and functions
        /// <summary>
        /// Removes head items while the head is older than _interval and moves _dateTimeFirstItem
        /// to the new head after each removal. With a 60 s interval, a head 90 s old is dropped,
        /// and a next head 30 s old ends the loop.
        /// </summary>
        private void RemoveOldItems()
        {
            bool removeOldItem = false;
            do {
                if( DateTime.Now - _dateTimeFirstItem > _interval ) {
                    FloatingAverageCounterItem item = _items.First();
                    _sumCount -= item.Value;
                    _items.RemoveFirst();
                    item = _items.First();
                    if( item != null ) {
                        _dateTimeFirstItem = item.TimeStamp;
                    }
                } else {
                    removeOldItem = true;
                }
            } while( removeOldItem == false && _items.Count > 0 );
        }
        #endregion
    }
}
