/*
 * Wraps the Burn Engine behind IEngine and mostly forwards calls to it. Plan and Apply first
 * record the phase in the shared CurrentState reached through UxBundle.BootstrapperModel, so that
 * static must be set before either is called. The variable getters return a sentinel for a missing
 * variable instead of indexing it: null for strings and long.MinValue for numbers.
 * EvaluateCondition turns an exception into a logged false.
 */
using System;
using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;
using Galtarix.Bootstrapper.Ux.Interfaces;
using Galtarix.Bootstrapper.Ux.StateInfo;

namespace Galtarix.Bootstrapper.Ux
{
    public class UxEngine : IEngine
    {
        private readonly Engine _engine;

        public UxEngine(Engine engine)
        {
            _engine = engine;
        }

        public void Log(LogLevel logLevel, string message)
        {
            _engine.Log(logLevel, message);
            // Only error-level messages go on to DebugMode.ShowBox after being logged.
            if(logLevel == LogLevel.Error)
            {
                DebugMode.ShowBox(message);  // attach here the debugger
            }
        }

        public void Detect()
        {
            _engine.Detect();
        }

        public void Plan(LaunchAction action)
        {
            // The state is set before the engine call, so it already reads Planning while the
            // planning request is running.
            UxBundle.BootstrapperModel.CurrentState.EngineState = EngineState.Planning;
            _engine.Plan(action);
        }

        public void Apply(IntPtr hwndParent)
        {
            UxBundle.BootstrapperModel.CurrentState.EngineState = EngineState.Applying;
            _engine.Apply(hwndParent);
        }

        public void Elevate(IntPtr hwndParent)
        {
            _engine.Elevate(hwndParent);
        }

        public void CloseSplashScreen()
        {
            _engine.CloseSplashScreen();
        }

        public void Quit(int exitCode)
        {
            _engine.Quit(exitCode);
        }

        public void SetStringVariable(string variableName, string value)
        {
            _engine.StringVariables[variableName] = value;
        }

        public string GetStringVariable(string variableName)
        {
            // A missing variable yields null; use HasStringVariable to tell absence apart from
            // other values.
            return _engine.StringVariables.Contains(variableName) ? _engine.StringVariables[variableName] : null;
        }

        public long GetNumericVariable(string variableName)
        {
            // long.MinValue means absent, so a variable that actually holds long.MinValue looks
            // missing; HasNumericVariable distinguishes the two.
            return _engine.NumericVariables.Contains(variableName) ? _engine.NumericVariables[variableName] : long.MinValue;
        }

        public void SetNumericVariable(string variableName, long value)
        {
            _engine.NumericVariables[variableName] = value;
        }

        public bool HasNumericVariable(string variableName)
        {
            return _engine.NumericVariables.Contains(variableName);
        }

        public bool HasStringVariable(string variableName)
        {
            return _engine.StringVariables.Contains(variableName);
        }

        /// <summary>
        /// Returns false both when the condition is false and when evaluation throws; in the
        /// throwing case it logs the condition, the message and the stack trace.
        /// </summary>
        public bool EvaluateCondition(string condition) 
        {
            try
            {
                return _engine.EvaluateCondition(condition);
            }
            catch (Exception e)
            {
                UxBundle.BootstrapperModel.Logger.Log(LogLevel.Error, string.Format("An exception was thrown while evaluating the condition '{0}'.", condition));
                UxBundle.BootstrapperModel.Logger.Log(LogLevel.Error, string.Format("Exception message: {0}", e.Message));
                UxBundle.BootstrapperModel.Logger.Log(LogLevel.Error, string.Format("   Stacktrace: {0}", e.StackTrace));
            }
            return false;
        }
    }
}
