/*
 * Keeps one shared object, created on first request, that holds an application secret key string
 * and a reference to its owning project, which is set and read back through paired methods.
 */
namespace Galtarix.Transformation
{
    using Galtarix.Cascade.Project;
    public class ApplicationSecretKey
    {
        private static ApplicationSecretKey _mInstance;
        
        /// <summary>
        /// Stays null until SetOwnerProject is called.
        /// </summary>
        private CscProject _cscProject = null;

        /// <summary>
        /// Private, so outside code gets the object through GetInstance.
        /// </summary>
        private ApplicationSecretKey()
        {
        }
        public static ApplicationSecretKey GetInstance() 
        {
            // The first call creates and stores the instance; later calls return that same object.
            return _mInstance ?? ( _mInstance = new ApplicationSecretKey() );
        }

        public string AppSecretKey { get; set; }

        /// <summary>
        /// Sets the CscProject object that owns this instance.
        /// </summary>
        /// <param name="cscProject"> project object </param>
        public void SetOwnerProject( CscProject cscProject )
        {
            _cscProject = cscProject;
        }

        public CscProject GetOwnerProject()
        {
            return _cscProject;
        }

    }
}
