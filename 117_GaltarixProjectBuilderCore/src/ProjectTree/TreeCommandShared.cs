namespace Galtarix.ProjectBuilder.Core.ProjectTree {
	#region Using Directives

	using System.Windows;

	using Galtarix.Cascade.Project;
	using Galtarix.ProjectBuilder.Core.ViewModels.Project;
	using Galtarix.Shared.WPF.Classes;
	using System;
	using System.Linq;

	#endregion

	/// <summary>
	/// Implementation of some shared commands.
	/// </summary>
	public class TreeCommandShared {

		/// <summary>
		/// Determines whether an element can be moved up or down.
		/// </summary>
		/// <param name="canUp">True if documents can be moved up.</param>
		/// <param name="canDown">True if elements can be moved down.</param>
		/// <returns>True if moving the element operation can be performed.</returns>
		public static bool CanUpDownElement(out bool canUp, out bool canDown) {
			// Selection and project view model come from the service locator on every call, so the
			// result reflects the current selection and project.
			IProjectTreeSelection prjTreeSel = ServiceLocator.GetService<IProjectTreeSelection>();
			IProjectViewModel prjViewModel = ServiceLocator.GetService<IProjectViewModel>();

			int iStart = -1;
			int iEnd = -1;

			// Both outs are cleared first so every early false return leaves them false.
			canUp = canDown = false;

			// Top-level classes directly under the project are never movable, and a mixed
			// selection (different types or parents) cannot be reordered as one block.
			if (prjViewModel.Project == null || prjViewModel.Project.ReadOnly || prjTreeSel.SelectedItems == null || prjTreeSel.SelectedItems.Count == 0 || !prjTreeSel.SelectedHaveSameType || !prjTreeSel.SelectedHaveSameParent || (prjTreeSel.SelectedItem is Class && prjTreeSel.SelectedItem.Parent is Project)) {
				return false;
			}

			if (prjTreeSel.SelectedType != typeof(Class) &&
				prjTreeSel.SelectedType != typeof(SimpleField) &&
				prjTreeSel.SelectedType != typeof(TableField) &&
				prjTreeSel.SelectedType != typeof(Locator) &&
				prjTreeSel.SelectedType != typeof(SingleFieldValRule) &&
				prjTreeSel.SelectedType != typeof(MultiFieldValRule) &&
				prjTreeSel.SelectedType != typeof(Instruction)) {
				return false;
			}

			// In a Barracuda project only locators directly under a root project class pass this
			// check, so other item types are never movable there.
			if (!BarracudaCondition()) {
				return false;
			}

			Node parent = prjTreeSel.SelectedItems[0].Parent;

			int i;
			Node sn;

			// The selection must be one contiguous run of siblings; any gap returns false. For
			// example, selected siblings at 2, 3 and 5 fail at 5 because iEnd + 1 is 4, which is
			// less than 5.
			for (i = 0; i < parent.SubNodes.Count; i++) {
				sn = parent.SubNodes[i];

				if (prjTreeSel.SelectedItems.Contains(sn)) {
					if (iStart == -1) {
						iStart = i;
						iEnd = i;
					} else {
						if (iEnd + 1 < i) {
							return false;
						} else {
							iEnd = i;
						}
					}
				}
			}

			// A run starting at 0 cannot go up, and a run ending at the last sibling cannot go
			// down.
			canUp = iStart > 0;
			canDown = iEnd < (parent.SubNodes.Count - 1);

			// For a single field, the tree positions are replaced by the underlying definition
			// list, where derived entries limit movement.
			if (prjTreeSel.SelectedItems.Count == 1 && prjTreeSel.SelectedItems[0] is BaseField) {
				BaseField selectedField = prjTreeSel.SelectedItems[0] as BaseField;

				if (selectedField.Class != null) {
					CscFieldDefs fields = selectedField.Class.CscClass.Fields;

					// Moving up requires the entry above to be non-derived and the field itself to
					// be non-derived, so an own item never swaps past an inherited one.
					if (selectedField.CscFieldDef.Index > 0 && !fields[selectedField.CscFieldDef.Index - 1].Derived) {
						canUp = !fields[selectedField.CscFieldDef.Index].Derived;
					} else {
						canUp = false;
					}

					// Moving down only checks that the field itself is non-derived, not the entry
					// below it.
					if (selectedField.CscFieldDef.Index + 1 < fields.Count) {
						canDown = !fields[selectedField.CscFieldDef.Index].Derived;
					}
				} else if (selectedField.Folder != null) {
					CscFolderFieldDefs fields = selectedField.Folder.CscFolder.FolderFields;

					if (selectedField.CscFolderFieldDef.Index > 0 && !fields[selectedField.CscFolderFieldDef.Index - 1].Derived) {
						// this is due to that derived relationships are set opposite
						// to that how they should be - override-base, instead of base-override
						canUp = !fields[selectedField.CscFolderFieldDef.Index].Derived;
					} else {
						canUp = false;
					}

					if (selectedField.CscFolderFieldDef.Index + 1 < fields.Count) {
						// this is due to that derived relationships are set opposite
						// to that how they should be - override-base, instead of base-override
						canDown = !fields[selectedField.CscFolderFieldDef.Index].Derived;
					}
				}

				if (canUp || canDown) {
					return true;
				} else {
					return false;
				}
			}

			// Validation rules follow the same derived-entry rules as fields, using the class or
			// folder rule list.
			if (prjTreeSel.SelectedItems.Count == 1 && prjTreeSel.SelectedItems[0] is ValRule) {
				ValRule selectedRule = prjTreeSel.SelectedItems[0] as ValRule;

				if (selectedRule.Class != null) {
					var rules = selectedRule.Class.CscClass.ValidationRules;

					if (selectedRule.CscValRule.Index > 0 && !rules[selectedRule.CscValRule.Index - 1].Derived) {
						// this is due to that derived relationships are set opposite
						// to that how they should be - override-base, instead of base-override
						canUp = !rules[selectedRule.CscValRule.Index].Derived;
					} else {
						canUp = false;
					}

					if (selectedRule.CscValRule.Index + 1 < rules.Count) {
						// this is due to that derived relationships are set opposite
						// to that how they should be - override-base, instead of base-override
						canDown = !rules[selectedRule.CscValRule.Index].Derived;
					}
				} else if (selectedRule.Folder != null) {
					var rules = selectedRule.Folder.CscFolder.ValidationRules;

					if (selectedRule.CscValRule.Index > 0 && !rules[selectedRule.CscValRule.Index - 1].Derived) {
						// this is due to that derived relationships are set opposite
						// to that how they should be - override-base, instead of base-override
						canUp = !rules[selectedRule.CscValRule.Index].Derived;
					} else {
						canUp = false;
					}

					if (selectedRule.CscValRule.Index + 1 < rules.Count) {
						// this is due to that derived relationships are set opposite
						// to that how they should be - override-base, instead of base-override
						canDown = !rules[selectedRule.CscValRule.Index].Derived;
					}
				}

				if (canUp || canDown) {
					return true;
				} else {
					return false;
				}
			}

			if (prjTreeSel.SelectedItems.Count == 1 && prjTreeSel.SelectedItems[0] is Locator) {
				Locator selectedLocator = prjTreeSel.SelectedItems[0] as Locator;

				// Locators are looked up through their class only. A locator without a definition
				// keeps the sibling-based canUp and canDown but still returns false if both are
				// false.
				if (selectedLocator.CscLocatorDef != null) {
					var locators = selectedLocator.Class.CscClass.Locators;

					if (selectedLocator.CscLocatorDef.Index > 0 && !locators[selectedLocator.CscLocatorDef.Index - 1].Derived) {
						// this is due to that derived relationships are set opposite
						// to that how they should be - override-base, instead of base-override
						canUp = !locators[selectedLocator.CscLocatorDef.Index].Derived;
					} else {
						canUp = false;
					}

					if (selectedLocator.CscLocatorDef.Index + 1 < locators.Count) {
						// this is due to that derived relationships are set opposite
						// to that how they should be - override-base, instead of base-override
						canDown = !locators[selectedLocator.CscLocatorDef.Index].Derived;
					}
				}

				if (canUp || canDown) {
					return true;
				} else {
					return false;
				}
			}

			// A multi-selection, or a single item of another allowed type, reaches this point and
			// returns true. Single fields, rules and locators have already returned above.
			return prjTreeSel.SelectedItems.Count < 1 || 
				   (!(prjTreeSel.SelectedItems[0] is BaseField) &&
				    !(prjTreeSel.SelectedItems[0] is ValRule) &&
				    !(prjTreeSel.SelectedItems[0] is Locator));
		}

		/// <summary>
		/// Determines whether a node can be renamed.
		/// </summary>
		/// <returns>True if one element is selected and it can be renamed.</returns>
		public static bool CanRenameElement() {
			// Renaming requires exactly one selected item in a writable project. Container nodes,
			// the project node and top-level classes or folders are excluded.
			IProjectTreeSelection prjTreeSel = ServiceLocator.GetService<IProjectTreeSelection>();
			IProjectViewModel prjViewModel = ServiceLocator.GetService<IProjectViewModel>();

			if (prjViewModel.Project == null || prjViewModel.Project.ReadOnly || prjTreeSel.SelectedItems == null || prjTreeSel.SelectedItems.Count != 1
				|| prjTreeSel.SelectedItem == null || prjTreeSel.SelectedItem is Project || prjTreeSel.SelectedItem is Classes || prjTreeSel.SelectedItem is Fields || prjTreeSel.SelectedItem is Locators
				|| prjTreeSel.SelectedItem is ValRules || prjTreeSel.SelectedItem is DocStructureRules || prjTreeSel.SelectedItem is FolderStructureRules || prjTreeSel.SelectedItem is Instructions || (prjTreeSel.SelectedItem is Class && prjTreeSel.SelectedItem.Parent is Project) || (prjTreeSel.SelectedItem is Folder && prjTreeSel.SelectedItem.Parent is Project)) {
				return false;
			}

			// Inherited fields, locators and rules keep the name they get from their base, so they
			// cannot be renamed here.
			if (prjTreeSel.SelectedItem is BaseField && (prjTreeSel.SelectedItem as BaseField).IsDerived)
			{
				return false;
			}

			if (prjTreeSel.SelectedItem is Locator && (prjTreeSel.SelectedItem as Locator).IsDerived)
			{
				return false;
			}

			if (prjTreeSel.SelectedItem is ValRule && (prjTreeSel.SelectedItem as ValRule).IsDerived)
			{
				return false;
			}

			// Checked last, so in a Barracuda project only locators under a root project class can
			// be renamed.
			if (!BarracudaCondition()) {
				return false;
			}

			return true;
		}

		/// <summary>
		/// Conditions for Barracuda project
		/// </summary>
		private static bool BarracudaCondition() {
			IProjectTreeSelection prjTreeSel = ServiceLocator.GetService<IProjectTreeSelection>();
			IProjectViewModel prjViewModel = ServiceLocator.GetService<IProjectViewModel>();

			// Outside Barracuda projects this always passes. Inside one, the selected item must
			// sit in a Locators node whose parent is a ProjectClass.
			if (prjViewModel.Project.ProjectType == TransConf.Repository.Interface.ProjectType.Barracuda) {
				Locators locators = prjTreeSel.SelectedItem.Parent as Locators;
				if (locators == null) return false;

				ProjectClass rootClass = locators.Parent as ProjectClass;
				if (rootClass == null) return false;
			}

			return true;
		}
	}
}
