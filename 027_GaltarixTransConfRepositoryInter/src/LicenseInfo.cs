/*
 * Holds license details from the licensing service plus granted entries, each an id with a
 * periodic volume time and maximum, looked up by id.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Galtarix.TransConf.Repository.Interface
{
    public class LicenseInfo
    {
        /// <summary>
        /// Each entry is (id, periodic volume time, periodic volume max); duplicate ids are
        /// allowed, and every lookup uses the first match.
        /// </summary>
        private readonly List<Tuple<int, long, long>> _licenses = new List<Tuple<int, long, long>>();
        
        public string DisplayProductSerialNumber { get; set; }

        public Dictionary<int, string> LicenseNames { get; } = new Dictionary<int, string>();

        public string ProductCode { get; set; }

        public string MachineId { get; set; }

        public bool IsEvaluationMode { get; set; }

        public string ActivationCodeVersion { get; set; }

        public void AddLicense(int id, long periodicVolumeTime, long periodicVolumeMax) =>
            _licenses.Add(new Tuple<int, long, long>(id, periodicVolumeTime, periodicVolumeMax));

        public bool CheckFeatureLicense(int id) => _licenses.Exists(l => l.Item1 == id);

        public bool VolumeLicenseExists(int id) => _licenses.Exists(l => l.Item1 == id);

        /// <summary>
        /// An id with no entry yields 0, the same result as an entry whose value is 0.
        /// </summary>
        public long GetPeriodicVolumeTime(int id) => _licenses.FirstOrDefault(l => l.Item1 == id)?.Item2 ?? 0;

        public long GetPeriodicVolumeMax(int id) => _licenses.FirstOrDefault(l => l.Item1 == id)?.Item3 ?? 0;
    }
}
