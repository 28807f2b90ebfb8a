using System;
using System.Collections.Generic;

namespace Galtarix
{
    /// <summary>
    /// Enables client code to ask back application for missing data
    /// </summary>
    /// <typeparam name="TKey">Fingerprint ID</typeparam>
    /// <typeparam name="TValue">Fingerprint Data</typeparam>
    public interface ICachePreFetchCallback<TKey, TValue>
    {
        /// <summary>
        /// Get data from application
        /// </summary>
        /// <param name="sContext">database context</param>
        /// <param name="nKey">key to get the value for</param>
        /// <returns>fingerprint for key</returns>
        TValue Fetch(String sContext, TKey nKey);
        
        /// <summary>
        /// Get data from application. It is used to fetch more than one fingerprint.
        /// </summary>
        /// <param name="sContext">database context</param>
        /// <param name="lnKeys">keys to get the values for</param>
        /// <returns>fingerprints for keys</returns>
        List<TValue> FetchBulk(String sContext, List<TKey> lnKeys);
    }
}
