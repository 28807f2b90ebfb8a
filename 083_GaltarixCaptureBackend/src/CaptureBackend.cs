using System;
using Galtarix.Capture.Backend.Interfaces;
using Galtarix.Capture.Backend.Internals;

namespace Galtarix.Capture.Backend
{
    /// <summary>
    /// Manages access to Galtarix Capture backend configuration.
    /// </summary>
    public sealed class CaptureBackend : ICaptureBackend
    {
        /// <summary>
        /// Creates a new instance of CaptureBackend.
        /// </summary>
        /// <param name="infoFactory">A factory to resolving a reference to ICaptureInfo</param>
        /// <param name="configurationFactory">A factory to resolving a reference to ICaptureConfiguration</param>
        /// <param name="session">A reference to the current ICaptureSession</param>
        /// <param name="registry">A reference to ICaptureRegistry (entirely read-only) </param>
        internal CaptureBackend(Func<ICaptureInfo> infoFactory, Func<ICaptureConfiguration> configurationFactory, ICaptureSession session, ICaptureRegistry registry)
        {
            // The factories run only on first access to CaptureInfo or Configuration, so
            // constructing the backend reads no files and loads no SDK objects.
            _captureInfo = new Lazy<ICaptureInfo>(infoFactory);
            _captureConfiguration = new Lazy<ICaptureConfiguration>(configurationFactory);

            Session = session;
            Registry = registry;
        }

        /// <summary>
        /// Default.Registry and Default.CaptureInfo inside the factories re-enter this same
        /// singleton; that works only because the factories are deferred until after
        /// Singleton.Value has been assigned. Forcing them during construction would recurse into
        /// an unfinished Lazy.
        /// </summary>
        private static readonly Lazy<ICaptureBackend> Singleton =
            new Lazy<ICaptureBackend>(
                () => new CaptureBackend(
                        () => new CaptureInfo(Default.Registry),
                        () => new CaptureConfiguration(Default.CaptureInfo),
                        new CaptureSession(), 
                        new CaptureRegistry())
                );

        /// <summary>
        /// Gets a global instance of CaptureBackend that can be accessed in any place the library is referenced.
        /// </summary>
        public static ICaptureBackend Default => Singleton.Value;

        /// <summary>
        /// Contains information about the current working environment.
        /// </summary>
        public ICaptureInfo CaptureInfo => _captureInfo.Value;
        /// <summary>
        /// Not readonly, but only Configuration's setter replaces its sibling; this one is fixed at
        /// construction.
        /// </summary>
        private Lazy<ICaptureInfo> _captureInfo;

        /// <summary>
        /// Contains all of the readable configuration for Galtarix Capture.
        /// </summary>
        public ICaptureConfiguration Configuration
        {
            get => _captureConfiguration.Value;
            // Wrapping an already known value keeps the getter uniform and discards any
            // configuration that the old factory produced or would have produced.
            internal set => _captureConfiguration = new Lazy<ICaptureConfiguration>(() => value);
        }
        private Lazy<ICaptureConfiguration> _captureConfiguration;

        /// <summary>
        /// Contains information about the current user session.
        /// </summary>
        public ICaptureSession Session { get; }

        /// <summary>
        /// Contains a variety of values written to the Windows registry.
        /// </summary>
        public ICaptureRegistry Registry { get; }

        /// <inheritdoc />
        public void Dispose()
        {
            
        }
    }
}
