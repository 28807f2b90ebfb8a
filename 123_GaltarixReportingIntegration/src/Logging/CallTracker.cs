using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Text;
namespace Galtarix.Reporting.Integration.Logging {


    /// <summary>
    /// Writes a traced call as Type.Method(name: "value", ...) to the shared logger. Each overload
    /// takes one to six argument values.
    /// </summary>
    internal class CallTracker {
        /// <summary>
        /// Logs a function call
        /// </summary>
        /// <param name="caller"> The caller instance</param>
        /// <param name="method"> Getmethod of the caller</param>
        public void Log(Object caller, MethodBase method) {
            // Nothing is built unless the shared trace level compares at or above Debug. This
            // keeps the reflection and string building off the normal path.
            if (Reporting.Logger.TraceLevel < Level.Debug) {
                return;
            }
            // Null names and values make WriteMessage write just Type.Method().
            WriteMessage(method, null, null);
            SendMessageToRemoteTracker(caller, method, null, null);
        
        }

        /// <summary>
        /// Logs a function call
        /// </summary>
        /// <typeparam name="T1">Type of the first parameter</typeparam>
        /// <param name="caller">The caller instance</param>
        /// <param name="method">Getmethod of the caller</param>
        /// <param name="t1">First parameter</param>
        public void Log<T1>(Object caller, MethodBase method, T1 t1) {
            if (Reporting.Logger.TraceLevel < Level.Debug) {
                return;
            }
            // Names come from the declared parameters of method, in declaration order, and are
            // matched to the values by position. The values must therefore be passed in that same
            // order.
            IEnumerable<string> items = GetMethodParameters(method);
            Object[] objs = {t1};
            WriteMessage(method, items, objs);
            SendMessageToRemoteTracker(caller, method, items, objs);
        }
        
        /// <summary>
        /// Logs a function call
        /// </summary>
        /// <typeparam name="T1">Type of the first parameter</typeparam>
        /// <typeparam name="T2">Type of the second parameter</typeparam>
        /// <param name="caller">The caller instance</param>
        /// <param name="method">Getmethod of the caller</param>
        /// <param name="t1">First parameter</param>
        /// <param name="t2">Second parameter</param>
        public void Log<T1, T2>(Object caller, MethodBase method, T1 t1, T2 t2) {
            if (Reporting.Logger.TraceLevel < Level.Debug) {
                return;
            }
            IEnumerable<string> items = GetMethodParameters(method);
            Object[] objs = {t1, t2};
            WriteMessage(method, items, objs);
            SendMessageToRemoteTracker(caller, method, items, objs);
        }


        /// <summary>
        /// Logs a function call
        /// </summary>
        /// <typeparam name="T1">Type of the first parameter</typeparam>
        /// <typeparam name="T2">Type of the second parameter</typeparam>
        /// <typeparam name="T3">Type of the third parameter</typeparam>
        /// <param name="caller">The caller instance</param>
        /// <param name="method">Getmethod of the caller</param>
        /// <param name="t1">First parameter</param>
        /// <param name="t2">Second parameter</param>
        /// <param name="t3">Third parameter</param>
        public void Log<T1, T2, T3>(Object caller, MethodBase method, T1 t1, T2 t2, T3 t3) {
            if (Reporting.Logger.TraceLevel < Level.Debug) {
                return;
            }
            IEnumerable<string> items = GetMethodParameters(method);
            Object[] objs = {t1, t2, t3};
            WriteMessage(method, items, objs);
            SendMessageToRemoteTracker(caller, method, items, objs);
     
        }


        /// <summary>
        /// Logs a function call
        /// </summary>
        /// <typeparam name="T1">Type of the first parameter</typeparam>
        /// <typeparam name="T2">Type of the second parameter</typeparam>
        /// <typeparam name="T3">Type of the third parameter</typeparam>
        /// <typeparam name="T4">Type of the fourth parameter</typeparam>
        /// <param name="caller">The caller instance</param>
        /// <param name="method">Getmethod of the caller</param>
        /// <param name="t1">First parameter</param>
        /// <param name="t2">Second parameter</param>
        /// <param name="t3">Third parameter</param>
        /// <param name="t4">Fourth parameter</param>
        public void Log<T1, T2, T3, T4>(Object caller, MethodBase method, T1 t1, T2 t2, T3 t3, T4 t4) {
            if (Reporting.Logger.TraceLevel < Level.Debug) {
                return;
            }
            IEnumerable<string> items = GetMethodParameters(method);
            Object[] objs = {t1, t2, t3, t4};
            WriteMessage(method, items, objs);
            SendMessageToRemoteTracker(caller, method, items, objs);
        }


        /// <summary>
        /// Logs a function call
        /// </summary>
        /// <typeparam name="T1">Type of the first parameter</typeparam>
        /// <typeparam name="T2">Type of the second parameter</typeparam>
        /// <typeparam name="T3">Type of the third parameter</typeparam>
        /// <typeparam name="T4">Type of the fourth parameter</typeparam>
        /// <typeparam name="T5">Type of the fifth parameter</typeparam>
        /// <param name="caller">The caller instance</param>
        /// <param name="method">Getmethod of the caller</param>
        /// <param name="t1">First parameter</param>
        /// <param name="t2">Second parameter</param>
        /// <param name="t3">Third parameter</param>
        /// <param name="t4">Fourth parameter</param>
        /// <param name="t5">Fifth parameter</param>
        public void Log<T1, T2, T3, T4,T5>(Object caller, MethodBase method, T1 t1, T2 t2, T3 t3, T4 t4,
                                         T5 t5) {
            if (Reporting.Logger.TraceLevel < Level.Debug) {
                return;
            }
            IEnumerable<string> items = GetMethodParameters(method);
            Object[] objs = {t1, t2, t3, t4, t5};
            WriteMessage(method, items, objs);
            SendMessageToRemoteTracker(caller, method, items, objs);
        }

        /// <summary>
        /// Logs a function call
        /// </summary>
        /// <typeparam name="T1">Type of the first parameter</typeparam>
        /// <typeparam name="T2">Type of the second parameter</typeparam>
        /// <typeparam name="T3">Type of the third parameter</typeparam>
        /// <typeparam name="T4">Type of the fourth parameter</typeparam>
        /// <typeparam name="T5">Type of the fifth parameter</typeparam>
        /// <typeparam name="T6">Type of the sixth parameter</typeparam>
        /// <param name="caller">The caller instance</param>
        /// <param name="method">Getmethod of the caller</param>
        /// <param name="t1">First parameter</param>
        /// <param name="t2">Second parameter</param>
        /// <param name="t3">Third parameter</param>
        /// <param name="t4">Fourth parameter</param>
        /// <param name="t5">Fifth parameter</param>
        /// <param name="t6">Sixth parameter</param>
        public void Log<T1, T2, T3, T4, T5, T6>(Object caller, MethodBase method, T1 t1, T2 t2, T3 t3,
                                                      T4 t4, T5 t5, T6 t6) {
            if (Reporting.Logger.TraceLevel < Level.Debug) {
                return;
            }
            IEnumerable<string> items = GetMethodParameters(method);
            Object[] objs = {t1, t2, t3, t4, t5, t6};
            WriteMessage(method, items, objs);
            SendMessageToRemoteTracker(caller, method, items, objs);
        }

        /// <summary>
        /// ToList runs the reflection once, since the names are read by both WriteMessage and
        /// SendMessageToRemoteTracker.
        /// </summary>
        private IEnumerable<string> GetMethodParameters(MethodBase method) {
            return method.GetParameters().Select(parameter => parameter.Name).ToList();
        }


        private void WriteMessage(MethodBase method, IEnumerable<string> parametersNames, IEnumerable<Object> values) {
            StringBuilder methodBuilder = new StringBuilder();
            string typeName;
            typeName = method.DeclaringType.Name;
            string methodName = method.Name;
      
            methodBuilder.Append(typeName);
            methodBuilder.Append(".");
            methodBuilder.Append(methodName);
            methodBuilder.Append("(");
            if (parametersNames != null && values != null) {
                // Zip stops at the shorter sequence. With three declared parameters and two
                // values, only the first two names are written; surplus values are dropped in the
                // same way.
                var pairs = parametersNames.Zip(values, (n, v) => new {Name = n, Value = v});
                foreach (var t in pairs) {
                    // Only sequences of reference types match here, such as a string[]. An int[]
                    // or List<int> does not match and is written through ToString as its type
                    // name. A string is IEnumerable<char>, so it is written inline in quotes.
                    IEnumerable<object> enumerable = t.Value as IEnumerable<object>;
                    if (enumerable != null) {
                        WriteEnumerable(t.Name, enumerable, methodBuilder);
                    } else {
                        // A null value formats as an empty string, giving name: "".
                        methodBuilder.AppendFormat("{0}: \"{1}\", ", t.Name, t.Value);
                    }
                    
                }
                // Every entry ends with two separator characters, ", " or ",\n", so removing two
                // trims the one after the last entry. Example: Svc.Run(id: "7", becomes
                // Svc.Run(id: "7" before the closing parenthesis is added.
                if (pairs.Any()) {
                    methodBuilder.Remove(methodBuilder.Length - 2, 2);
                }
            }

            methodBuilder.Append(")");

            // Sent as information with the fixed name "Reporting API".
            Reporting.Logger.LogInfo("Reporting API" , methodBuilder.ToString());
        }

        private void SendMessageToRemoteTracker(Object caller, MethodBase method,
                                                      IEnumerable<string> parametersNames,
                                                      IEnumerable<Object> values) {
        }

        /// <summary>
        /// Writes the name on its own line, then each item quoted on its own indented line.
        /// Example: name ids with items a and b gives "\nids:\n    "a"\n    "b",\n".
        /// </summary>
        private void WriteEnumerable (string typeName, IEnumerable<object> enumerable, StringBuilder stringBuilder)
        {
            stringBuilder.AppendFormat("\n{0}:", typeName);
            foreach (var obj in enumerable) {
                stringBuilder.AppendFormat("\n    \"{0}\"", obj);
            }
            // The closing ",\n" is two characters like ", ", so the trim in WriteMessage works
            // whichever kind of entry comes last.
            stringBuilder.Append(",\n");
        }
    }
}
