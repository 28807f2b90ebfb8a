/*
 * Registry sections; Root has underlying value zero and so is the default.
 */
namespace Galtarix.ProjectBuilder.Core.Classes.General
{
	public enum eRegistrySection
	{
		Root,
		Clustering,
		FieldsEditor,
		Languages,
		Licensing,
		Locators,
		Recognizers,
		Script,
		Settings
	}
}
