/*
 * Builds the two texts of the upgrade warning screen from the installed version, read via
 * GetInstalledVersion, and this bundle's version, both converted to display form; the only
 * constructor takes the root view model, and the texts are set there once.
 */
using Galtarix.Bootstrapper.Ux.Converter;

namespace Galtarix.Bootstrapper.Ux.ViewModels
{
  public class UpgradeWarningViewModel : PropertyNotifyBase
  {
    public UpgradeWarningViewModel(UxRootViewModel uxRootViewModel)
    {
      SetUpgradeText(uxRootViewModel);
      // The header always shows the version of this bundle, not the installed one.
      var newVersionDisplayed = VersionToDisplayVersion.ConvertToDisplay(uxRootViewModel.Model.BundleInfo.Version);
      UpgradeHeaderText = string.Format(Strings.UpgradeWarningViewModel_UpgradeWarningViewModel_Transformation_Designer_Upgrade_to__0_, newVersionDisplayed);
    }

    private void SetUpgradeText(UxRootViewModel uxRootViewModel)
    {
      var installedVersionDisplayed = VersionToDisplayVersion.ConvertToDisplay(uxRootViewModel.GetInstalledVersion());

      // A patch bundle's text names both the installed and the new version; otherwise only the
      // installed version appears.
      if (uxRootViewModel.Model.Manifest.UxBundleInfo.IsPatchBundle)
      {
        var newVersionDisplayed = VersionToDisplayVersion.ConvertToDisplay(uxRootViewModel.Model.BundleInfo.Version);
        UpgradeFromVersionText = string.Format(Strings.UpgradeWarningViewModel_SetUpgradeText_Galtarix_TotalAgility_Transformation_Designer___0___has_been_detected__This_installer_will_upgrade_Galtarix_TotalAgility_Transformation_Designer_to_version__1__, installedVersionDisplayed, newVersionDisplayed);
      }
      else
      {
        UpgradeFromVersionText = string.Format(Strings.UpgradeWarningViewModel_SetUpgradeText_A_previous_version___0___of_Galtarix_TotalAgility_Transformation_Designer_has_been_detected__An_upgrade_needs_to_be_performed_to_continue_, installedVersionDisplayed);
      }
    }

    public string UpgradeFromVersionText { get; set; }

    public string UpgradeHeaderText { get; set; }
  }
}
