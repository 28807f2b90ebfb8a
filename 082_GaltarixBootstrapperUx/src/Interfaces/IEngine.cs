/*
 * Declares the engine operations the UI calls: logging, detect, plan and apply, elevation, closing
 * the splash screen and quitting. It also reads and writes string and numeric variables and
 * evaluates conditions, and the Has methods test for a variable before it is read.
 */
using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;

namespace Galtarix.Bootstrapper.Ux.Interfaces
{
    public interface IEngine
    {
        void Log(LogLevel logLevel, string message);
        void Detect();
        void Plan(LaunchAction action);
        void Apply(nint hwndParent);
        void Elevate(nint hwndParent);
        void CloseSplashScreen();
        void Quit(int exitCode);
        void SetStringVariable(string variableName, string value);
        string GetStringVariable(string variableName);
        long GetNumericVariable(string variableName);
        void SetNumericVariable(string variableName, long value);
        bool EvaluateCondition(string condition);
        bool HasNumericVariable(string variableName);
        bool HasStringVariable(string variableName);
    }
}
