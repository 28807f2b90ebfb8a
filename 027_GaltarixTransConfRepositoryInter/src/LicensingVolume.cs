/*
 * Turns a primary and a reserved volume count into the volume to draw from and its kind, with -1
 * marking evaluation.
 */
using System;
using System.Globalization;

namespace Galtarix.TransConf.Repository.Interface
{
    public enum LicensingVolumeType
    {
        Primary,
        Rollover,
        Evaluation,
    }

    public class LicensingVolume
    {
        private const long EvaluationVolume = -1;

        public LicensingVolume(long primaryVolume, long reservedVolume)
        {
            long volumeRemaining;
            LicensingVolumeType licensingType;

            // Checks run in this order: positive primary, positive reserved, primary -1, primary
            // 0. For example, primary 0 with reserved 5 gives Rollover 5, and primary -1 with
            // reserved 3 also gives Rollover 3.
            if (primaryVolume > 0)
            {
                volumeRemaining = primaryVolume;
                licensingType = LicensingVolumeType.Primary;
            }
            else if (reservedVolume > 0)
            {
                volumeRemaining = reservedVolume;
                licensingType = LicensingVolumeType.Rollover;
            }
            else if (primaryVolume == EvaluationVolume)
            {
                volumeRemaining = EvaluationVolume;
                licensingType = LicensingVolumeType.Evaluation;
            }
            else if (primaryVolume == 0)
            {
                volumeRemaining = primaryVolume;
                licensingType = LicensingVolumeType.Primary;
            }
            else
            {
                // Any other primary is rejected, for example -2 with reserved 0.
                throw new ArgumentException(string.Format(CultureInfo.CurrentCulture,
                    "Unknown volume was specified, primary: {0}, reserved: {1}", primaryVolume, reservedVolume));
            }

            VolumeRemaining = volumeRemaining;
            LicensingType = licensingType;
        }

        public LicensingVolumeType LicensingType { get; }

        public long VolumeRemaining { get; }

        /// <summary>
        /// True for positive volume or evaluation; primary 0 with reserved 0 yields Primary with 0,
        /// so this is false.
        /// </summary>
        public bool IsVolumeAvailable => VolumeRemaining > 0 || VolumeRemaining == EvaluationVolume;
    }
}
