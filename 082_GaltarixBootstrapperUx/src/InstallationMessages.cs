/*
 * Builds the user-facing texts for the installer dialogs from localized Strings resources: a
 * subtitle chosen by engine state and launch action, a finish message, a finish heading and a
 * progress header. All methods are static and hold no state. Each one maps its inputs through if
 * or switch chains to one resource and formats in the bundle title or a fixed prefix where the
 * resource has a placeholder. Inputs that match no branch give either an empty string or a generic
 * installation text, depending on the method.
 */
using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;

namespace Galtarix.Bootstrapper.Ux
{
    public static class InstallationMessages
    {
        #region DialogBodyTexts/-Headings

        /// <summary>
        /// Reads only EngineState, BundleIsInstalled and AdaptedLaunchAction from the state object,
        /// and picks one of seven subtitles or none.
        /// </summary>
        public static string GetBundleAdditionalTitle(Ux.StateInfo.CurrentState currentState)
        {
            // Starts empty, so any engine state without a branch, such as one before detection
            // finishes, returns "".
            var bundleAdditionalTitle = string.Empty;
            if (currentState.EngineState == StateInfo.EngineState.DetectComplete)
            {
                // After detection, a bundle that is not installed gets the welcome text, and an
                // installed one gets the maintenance text.
                if (!currentState.BundleIsInstalled)
                {
                    bundleAdditionalTitle = Strings.InstallationMessages_GetBundleAdditionalTitle_Welcome_to_the_setup_;
                }
                else
                {
                    bundleAdditionalTitle = Strings.InstallationMessages_GetBundleAdditionalTitle_Product_maintenance_;
                }
            }
            else if (currentState.EngineState == StateInfo.EngineState.Planning || currentState.EngineState == StateInfo.EngineState.PlanningComplete || currentState.EngineState == StateInfo.EngineState.Applying)
            {
                if (currentState.AdaptedLaunchAction == LaunchAction.Install)
                {
                    bundleAdditionalTitle = Strings.InstallationMessages_GetBundleAdditionalTitle_Installation_in_progress_;
                }
                else if (currentState.AdaptedLaunchAction == LaunchAction.Modify)
                {
                    bundleAdditionalTitle = Strings.InstallationMessages_GetBundleAdditionalTitle_Modifying_the_installation_;
                }
                else if (currentState.AdaptedLaunchAction == LaunchAction.Repair)
                {
                    bundleAdditionalTitle = Strings.InstallationMessages_GetBundleAdditionalTitle_Repairing_the_installation_;
                }
                else if (currentState.AdaptedLaunchAction == LaunchAction.Uninstall)
                {
                    bundleAdditionalTitle = Strings.InstallationMessages_GetBundleAdditionalTitle_Uninstallation_in_progress_;
                }
            }
            else if (currentState.EngineState == StateInfo.EngineState.ApplyComplete)
            {
                bundleAdditionalTitle = Strings.InstallationMessages_GetBundleAdditionalTitle_Setup_has_finished_;
            }

            return bundleAdditionalTitle;
        }

        public static string GetFinishMessage(LaunchAction adaptedLaunchAction, string bundleTitle, bool restartRequired, bool installationSuccessful)
        {
            // Failure short-circuits, so the error text is returned whatever the action and
            // without the restart note.
            if (!installationSuccessful) { return Strings.InstallationMessages_GetFinishMessage_An_error_occurred_during_the_installation__Please_view_the_log_file_; }

            var message = string.Empty;
            // Example: Install with bundle title "X" puts "X" into the {0} of the installed text.
            // Actions not listed fall to the generic completion text, which takes no title.
            switch (adaptedLaunchAction)
            {
                case LaunchAction.Install:
                    message = string.Format(Strings.InstallationMessages_GetFinishMessage__0__was_successfully_installed_, bundleTitle);
                    break;
                case LaunchAction.Repair:
                    message = string.Format(Strings.InstallationMessages_GetFinishMessage__0__was_successfully_repaired_, bundleTitle);
                    break;
                case LaunchAction.Modify:
                    message = string.Format(Strings.InstallationMessages_GetFinishMessage__0__was_successfully_modified_, bundleTitle);
                    break;
                case LaunchAction.Uninstall:
                    message = string.Format(Strings.InstallationMessages_GetFinishMessage__0__was_successfully_removed_from_the_system_, bundleTitle);
                    break;
                // Both update actions share the "updated" text.
                case LaunchAction.UpdateReplace:
                case LaunchAction.UpdateReplaceEmbedded:
                    message = string.Format(Strings.InstallationMessages_GetFinishMessage__0__was_successfully_updated_, bundleTitle);
                    break;
                default:
                    message = string.Format(Strings.InstallationMessages_GetFinishMessage_The_setup_completed_successfully_);
                    break;
            }

            // The restart note is appended after whichever success text was chosen.
            if (restartRequired)
            {
                message += Strings.InstallationMessages_GetFinishMessage__A_restart_is_required_;
            }

            return message;
        }

        public static string GetFinishHeading(LaunchAction launchAction)
        {
            // Only Repair and Uninstall have their own headings. Cache, Modify and every other
            // action get the installation heading, and each branch formats the same fixed prefix
            // into {0}.
            string finishHeading;
            switch (launchAction)
            {
                case LaunchAction.Repair:
                    finishHeading = string.Format(Strings.InstallationMessages_GetFinishHeading__0_Transformation_Designer_Repair_Complete, "Fabrikam ");
                    break;

                case LaunchAction.Uninstall:
                    finishHeading = string.Format(Strings.InstallationMessages_GetFinishHeading__0_Transformation_Designer_Uninstallation_Complete, "Fabrikam ");
                    break;

                case LaunchAction.Cache:
                case LaunchAction.Modify:
                default:
                    finishHeading = string.Format(Strings.InstallationMessages_GetFinishHeading__0_Transformation_Designer_Installation_Complete, "Fabrikam ");
                    break;
            }

            return finishHeading;
        }

        public static string GetProgressHeader(LaunchAction launchAction)
        {
            // Uses the same grouping as GetFinishHeading: Repair and Uninstall are special, and
            // everything else shows the installation progress header.
            switch (launchAction)
            {
                case LaunchAction.Repair:
                    return Strings.InstallationMessages_GetProgressHeader_Repair_Progress;

                case LaunchAction.Uninstall:
                    return Strings.InstallationMessages_GetProgressHeader_Uninstallation_Progress;

                case LaunchAction.Cache:
                case LaunchAction.Modify:
                default:
                    return Strings.InstallationMessages_GetProgressHeader_Installation_Progress;
            }
        }

        #endregion
    }
}
