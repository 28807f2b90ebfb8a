/*
 * Creates engines: it finds the license file and the per-language data folder under the 32-bit
 * common program files folder, builds Salience startup settings, and then overrides public engine
 * properties from app settings. Any exception during creation is logged and returned as a
 * DummyEngine carrying that exception, so Create returns an IEngine instead of throwing.
 * ApplyEngineSettings catches its own errors, so a bad setting never stops an engine from being
 * created.
 */
using System;
using System.Collections.Specialized;
using System.Configuration;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using Galtarix.NLP.Interface;
using Galtarix.NLP.Interface.Diagnostics;
using Belnera;

namespace Galtarix.NLP.Salience
{
    public class EngineFactory : IEngineFactory
    {
        private static readonly Logger Logger = Logger.GetCurrentAssemblyLogger();

        private const string ProductionLicenseFilename = "license.v5";

        public IEngine Create(string customUserPath, string language)
        {
            try
            {
                // A null or empty language falls back to "en" for every path built below.
                if (string.IsNullOrEmpty(language))
                {
                    language = "en";
                }

                string commonProgramFilesFolderPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFilesX86);
                string fullLicenseFilename = Path.Combine(commonProgramFilesFolderPath, "Galtarix", "NLP", ProductionLicenseFilename);
                // For language "de" this resolves to
                // <CommonProgramFilesX86>\Galtarix\Salience6.4\de, and an unsupported language is
                // caught by the check below.
                var salienceProgramFilesFolderPath = Path.Combine(commonProgramFilesFolderPath, "Galtarix", "Salience6.4", language);

                if (!Directory.Exists(salienceProgramFilesFolderPath))
                {
                    // new CultureInfo throws for an unknown culture code, and the outer catch then
                    // turns that into a DummyEngine.
                    var message = "Salience language support for \"" + new CultureInfo(language).EnglishName + "\" not found!";
                    Logger.LogError(message);
                    throw new SalienceNotFoundException(message);
                }

                // With no custom path the user folder is "user" inside the data folder; with
                // customUserPath C:\custom and language "fr" it becomes C:\custom\fr.
                string customUser = string.IsNullOrEmpty(customUserPath) ? Path.Combine(salienceProgramFilesFolderPath, "user") : Path.Combine(customUserPath, language);

                SalienceStartup sconfig = new SalienceStartup
                {
                    sDataDirectory = salienceProgramFilesFolderPath,
                    sUserDirectory = customUser,
                    sLogPath = string.Empty,
                    nMode = SALIENCE_MODE.DEFAULT
                };

                global::Belnera.Salience salience = new global::Belnera.Salience(fullLicenseFilename, sconfig)
                {
                    // These defaults are set before ApplyEngineSettings, so an app setting with
                    // the same property name replaces them.
                    TextThreshold = 1,
                    FailOnLongSentences = false
                };

                ApplyEngineSettings(salience);

                return new Engine(salience);
            }

            catch (Exception ex)
            {
                Logger.LogError("Error instantiating Salience: " + ex.Message);
                return new DummyEngine(ex);
            }
        }

        private static void ApplyEngineSettings(global::Belnera.Salience salience)
        {
            try
            {
                NameValueCollection appSettings = ConfigurationManager.AppSettings;
                // Returns early when there are no app settings at all, which skips the reflection
                // work.
                if (!appSettings.HasKeys())
                {
                    return;
                }

                // Set app.config settings
                Type type = typeof(global::Belnera.Salience);
                PropertyInfo[] publicProperties = type.GetProperties();

                foreach (var key in appSettings.AllKeys)
                {
                    // Keys are matched to public property names by exact, case-sensitive
                    // comparison, so "textthreshold" does not match TextThreshold.
                    var property = publicProperties.FirstOrDefault(p => p.Name == key);
                    if (property == null)
                    {
                        Logger.LogVerbose("App.config key " + key + " doesn't match any engine properties.");
                        continue;
                    }

                    // Read-only properties are skipped with a warning instead of letting SetValue
                    // throw.
                    if (!property.CanWrite)
                    {
                        Logger.LogWarning("Engine property " + key + " is not settable.");
                        continue;
                    }

                    var value = appSettings[key];
                    Logger.LogVerbose("Setting engine property " + key + " to " + value + ".");

                    try
                    {
                        // Only int, bool, string and float properties are handled. A successful
                        // parse sets the value and continues; a failed parse or any other type
                        // falls through to the mismatch warning below, as with "abc" for an int
                        // property.
                        if (property.PropertyType == typeof(int))
                        {
                            int parsedValue;
                            if (int.TryParse(value, out parsedValue))
                            {
                                property.SetValue(salience, parsedValue);
                                continue;
                            }
                        }
                        else if (property.PropertyType == typeof(bool))
                        {
                            bool parsedValue;
                            // bool.TryParse accepts "true" or "false" in any letter case, but not
                            // "1" or "yes".
                            if (bool.TryParse(value, out parsedValue))
                            {
                                property.SetValue(salience, parsedValue);
                                continue;
                            }
                        }
                        else if (property.PropertyType == typeof(string))
                        {
                            property.SetValue(salience, value);
                            continue;
                        }
                        else if (property.PropertyType == typeof(float))
                        {
                            float parsedValue;
                            // The invariant culture makes "0.5" parse the same way on any machine
                            // locale, and NumberStyles.Any also accepts values such as "1,000.5".
                            if (float.TryParse(value, NumberStyles.Any, CultureInfo.InvariantCulture, out parsedValue))
                            {
                                property.SetValue(salience, parsedValue);
                                continue;
                            }
                        }

                        // Anything that didn't get set properly.
                        Logger.LogWarning("Unable to set engine property " + key + " to " + value + ". Parse or Type mismatch.");
                    }
                    catch (Exception e)
                    {
                        // A setter failure is logged for that key only, and the loop goes on to
                        // the remaining keys.
                        Logger.LogWarning("Error setting engine property " + key + " to " + value + ": " + e.Message);
                    }

                }
            }
            catch (Exception ex)
            {
                // Catches failures while reading the configuration itself, so creation carries on
                // with the defaults already set.
                Logger.LogWarning("Error while processing app.config: " + ex.Message);
            }
        }
    }
}
