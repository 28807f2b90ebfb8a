// Stand-in for Galtarix.GALNEREL.Backend.LoginModule of the web capture backend: the capture module that a web client
// logs in to, by its module ID (for example LCI.Validation).
namespace Galtarix.GALNEREL.Backend
{
    public class LoginModule
    {
        public LoginModule(string moduleId)
        {
            ModuleId = moduleId;
        }

        public string ModuleId { get; }
    }
}
