/*
 * Keeps record lines keyed by a context string and a numeric ID, and once the count exceeds the
 * size it evicts in first-inserted order. Get returns a cached line, or calls the callback's Fetch
 * and inserts the result. A prefetch takes the keys from AssignPrefetchKeys, skips those already
 * cached, and inserts FetchBulk's lines from a background thread. All dictionary and queue access
 * holds _lock, so prefetch inserts can interleave with foreground gets.
 */
using System;
using System.Collections.Generic;
using System.Threading;

namespace Galtarix
{
    /// <summary>
    /// Record lines by database context and record ID, up to a size (the oldest go first). A line
    /// that is not cached is fetched through the callback; the keys assigned for prefetch are
    /// fetched in one bulk call in the background.
    /// </summary>
    public class ClientCache : IDisposable
    {
        private readonly ICachePreFetchCallback<ulong, string> _callback;
        private readonly int _size;
        private readonly object _lock = new object();
        private readonly Dictionary<KeyValuePair<string, ulong>, string> _lines = new Dictionary<KeyValuePair<string, ulong>, string>();
        /// <summary>
        /// Holds each key of _lines exactly once, in first-insert order. Insert, both Clear methods
        /// and eviction keep the two collections in step.
        /// </summary>
        private readonly Queue<KeyValuePair<string, ulong>> _order = new Queue<KeyValuePair<string, ulong>>();
        private string _prefetchContext;
        private List<ulong> _prefetchKeys = new List<ulong>();
        private Thread _prefetch;
        private volatile bool _stopPrefetch;
        private int _hits;
        private int _misses;

        public ClientCache(ICachePreFetchCallback<ulong, string> callback, int size)
        {
            _callback = callback;
            _size = size;
        }

        public void Insert(string sContext, ulong nKey, string sLine)
        {
            var key = new KeyValuePair<string, ulong>(sContext, nKey);
            lock (_lock)
            {
                if (!_lines.ContainsKey(key))
                {
                    _order.Enqueue(key);
                }
                _lines[key] = sLine;
                // Replacing a line keeps its place in the queue, so eviction follows the age of
                // the first insert, not use. Example: with size 2, inserting A, B, A and then C
                // leaves the queue A, B, C, so A is evicted. A size of zero or less keeps nothing.
                while (_lines.Count > _size && _order.Count > 0)
                {
                    _lines.Remove(_order.Dequeue());
                }
            }
        }

        public string Get(string sContext, ulong nKey)
        {
            string line;
            lock (_lock)
            {
                if (_lines.TryGetValue(new KeyValuePair<string, ulong>(sContext, nKey), out line))
                {
                    _hits++;
                    return line;
                }
                _misses++;
            }
            // Fetch runs outside the lock, so two threads that miss the same key both fetch it,
            // and the second Insert simply replaces the line.
            line = _callback.Fetch(sContext, nKey);
            Insert(sContext, nKey, line);
            return line;
        }

        public void Clear(string sContext)
        {
            lock (_lock)
            {
                // Queue cannot remove items from the middle, so the queue is rebuilt without this
                // context's keys and the other keys keep their order.
                var kept = new List<KeyValuePair<string, ulong>>(_order);
                kept.RemoveAll(key => key.Key == sContext);
                foreach (var key in _order)
                {
                    if (key.Key == sContext)
                    {
                        _lines.Remove(key);
                    }
                }
                _order.Clear();
                kept.ForEach(_order.Enqueue);
            }
        }

        public void Clear()
        {
            lock (_lock)
            {
                _lines.Clear();
                _order.Clear();
            }
        }

        public void AssignPrefetchKeys(string sContext, List<ulong> lnKeys)
        {
            _prefetchContext = sContext;
            _prefetchKeys = new List<ulong>(lnKeys);
        }

        public void StartPrefetch()
        {
            List<ulong> keys;
            lock (_lock)
            {
                // Only keys that are still missing are requested. The context is copied to a local
                // below, so the thread keeps using this run's context.
                keys = _prefetchKeys.FindAll(key => !_lines.ContainsKey(new KeyValuePair<string, ulong>(_prefetchContext, key)));
            }
            if (keys.Count == 0)
            {
                return;
            }
            string context = _prefetchContext;
            _stopPrefetch = false;
            _prefetch = new Thread(() =>
            {
                try
                {
                    List<string> lines = _callback.FetchBulk(context, keys);
                    // lines[i] belongs to keys[i]; if the result is shorter, the remaining keys
                    // are left for Get. The stop flag is checked only between inserts, so
                    // FetchBulk itself runs to its end.
                    for (int i = 0; i < lines.Count && !_stopPrefetch; i++)
                    {
                        Insert(context, keys[i], lines[i]);
                    }
                }
                catch (Exception)
                {
                    // lines that did not come are fetched one by one when asked for
                }
            }) { IsBackground = true, Name = "Prefetch" };
            _prefetch.Start();
        }

        public void StopPrefetch()
        {
            // Returns at once; lines already inserted stay in the cache.
            _stopPrefetch = true;
        }

        public void StopPrefetchAndWait()
        {
            _stopPrefetch = true;
            if (_prefetch != null)
            {
                // Joins the thread that StartPrefetch stored most recently.
                _prefetch.Join();
            }
        }

        public string GetCacheStats()
        {
            lock (_lock)
            {
                // Produces text such as "Lines: 3/100, hits: 5, misses: 2". The counters survive
                // both Clear methods.
                return string.Format("Lines: {0}/{1}, hits: {2}, misses: {3}", _lines.Count, _size, _hits, _misses);
            }
        }

        public void Dispose()
        {
            StopPrefetchAndWait();
        }
    }
}
