/*
 * Builds an editable, UI-bound copy of the configuration set list. Every stored set is rebuilt
 * against the product's full settings model. Each property's value comes from the product for the
 * active set, from the source set where that set lists it, or from a default. The copies live in
 * Configurations, and changes to that collection or to properties set IsDirty. Commands drive add,
 * delete, rename, save and help. Save pushes edited values of the active and default sets to the
 * product, trims the other sets down to overridden properties, and replaces the manager's list.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Linq;
using System.Windows.Input;
using Galtarix.ConfigSetManager.Annotations;
using Galtarix.ConfigSetManager.Properties;

namespace Galtarix.ConfigSetManager.Ui
{
   /// <summary>
   /// Exposes configuration sets and commands to a bound view; PropertyChanged is raised for
   /// selection and editability, while IsDirty changes silently.
   /// </summary>
   public class ConfigurationViewModel : INotifyPropertyChanged
   {
      private ConfigSetFile _selectedConfig;
      /// <summary>
      /// Name of the set currently in effect; compared with exact, case-sensitive equality to
      /// choose read-only behaviour, product-sourced values and the save path.
      /// </summary>
      private readonly string _activeConfigSet;
      private readonly ConfigurationSetListManager _configurationSetListManager;
      /// <summary>
      /// Switched on by adding and renaming; nothing here switches it back off.
      /// </summary>
      private bool _isEditable;

      public event PropertyChangedEventHandler PropertyChanged;

      public ConfigurationViewModel(ConfigurationSetListManager configurationSetListManager, string activeConfigSet)
      {
         _configurationSetListManager = configurationSetListManager;
         _activeConfigSet = activeConfigSet;
         // Subscribing after the initial fill keeps IsDirty false after construction. Initially
         // loaded sets get the Validating handler in InitConfigurations.
         InitConfigurations();
         Configurations.CollectionChanged += ConfigurationsCollectionChanged;
      }

       /// <summary>
       /// Replaces Configurations with a fresh collection, so handlers attached to an earlier
       /// collection are not carried over.
       /// </summary>
       private void InitConfigurations()
      {
         Configurations = new ObservableCollection<ConfigSetFile>();

         foreach (var configCopy in _configurationSetListManager.Configurations.Select(CreateConfigSet))
         {
            // Uses case-sensitive ==, unlike the case-insensitive duplicate check in
            // ValidateConfig.
            if (configCopy.Name == _activeConfigSet)
               configCopy.IsActive = true;

            configCopy.Validating += ValidateConfig;
            Configurations.Add(configCopy);
         }
      }

      /// <summary>
      /// The group/object/property tree always comes fresh from the product via CreateModel, so the
      /// source only contributes values and settings the product does not know are dropped. A null
      /// source yields a nameless set holding defaults.
      /// </summary>
      private ConfigSetFile CreateConfigSet(ConfigSetFile sourceConfig)
      {
         var configCopy = new ConfigSetFile
         {
            Name = sourceConfig != null ? sourceConfig.Name : null,
            Description = sourceConfig != null ? sourceConfig.Description : null,
            Groups = CreateModel()
         };

         foreach (var group in configCopy.Groups)
         {
            // A null list is treated as empty for iteration only; the group's own field stays
            // null.
            var objects = group.Objects ?? new List<ConfigSetObject>();
            foreach (var obj in objects)
            {
               // All values are resolved before dependency flags are merged, so each property
               // reads its dependency's final Overridden state; the |= never clears an override,
               // e.g. a property without its own override whose dependency is overridden becomes
               // overridden too.
               foreach (var prop in obj.Properties)
                  SetPropertyValue(sourceConfig, group, obj, prop);
               //set override for dependent props
               foreach (var prop in obj.Properties.Where(prop => prop.DependencyProperty != null))
                  prop.Overridden |= prop.DependencyProperty.Overridden;
            }

            // Group-level properties, the only kind that object-less groups carry, get the same
            // two passes.
            var properties = group.Properties ?? new List<ConfigSetProperty>();
            foreach (var prop in properties)
               SetPropertyValue(sourceConfig, group, null, prop);
            //set override for dependent props
            foreach (var prop in properties.Where(prop => prop.DependencyProperty != null))
               prop.Overridden |= prop.DependencyProperty.Overridden;
         }

         return configCopy;
      }

      /// <summary>
      /// Get default value from products configuration and set current value from input configset
      /// </summary>
      /// <param name="srcConfig">Config set to copy from. Can be null</param>
      /// <param name="group">Current property group</param>
      /// <param name="obj">Current property object</param>
      /// <param name="prop">Current property</param>
      private void SetPropertyValue(ConfigSetFile srcConfig, ConfigSetGroup group, ConfigSetObject obj, ConfigSetProperty prop)
      {
         // Group-level properties have a null object name; an empty localized name falls back to
         // the object's Name.
         var objName = obj == null ? null : obj.Name;
         var locName = obj == null ? null : obj.LocalizedName;
         if (string.IsNullOrEmpty(locName)) locName = objName;
         //Active configset is suppose to be up to date with product. 
         //That is why default values for this configset gets fetched from product rather then from defaults stored in runtime configset manager
         var defValue = _activeConfigSet == ConfigurationSetListManager.DefaultConfigSetName
            ? _configurationSetListManager.Product.GetSettingValue(new ConfigSetSetting
            {
               GroupName = @group.Name,
               ObjectName = objName,
               LocalizedName = locName,
               Index = prop.Index,
               PropertyName = prop.Name
            })
            : ConfigurationSetRuntimeManager.GetInstance(_activeConfigSet).GetSettingDefault(@group.Name, objName, prop.Name, prop.Index);

         // For the active set the value is read live from the product and locked, and it counts as
         // overridden when it differs from the default computed above. Other sets, including a new
         // one with a null source, stay editable. They take the source's value and become
         // overridden if the source lists the property. Otherwise they get the default and their
         // Overridden state is left as it was.
         if (srcConfig != null && srcConfig.Name == _activeConfigSet)
         {
            prop.IsReadOnly = true;
            prop.Value = _configurationSetListManager.Product.GetSettingValue(new ConfigSetSetting
            {
               GroupName = @group.Name,
               ObjectName = objName,
               LocalizedName = locName,
               Index = prop.Index,
               PropertyName = prop.Name
            });
            prop.Overridden = prop.Value != defValue;
         }
         else
         {
            prop.IsReadOnly = false;
            // Presence in the source file is what marks a property as overridden, matching Save,
            // which keeps only overridden properties for these sets.
            var srcProperty = srcConfig != null ? FindProperty(srcConfig, group.Name, obj != null ? obj.Name : null, prop.Name, prop.Index) : null;
            if (srcProperty != null)
            {
               prop.Value = srcProperty.Value;
               prop.Overridden = true;
            }
            else
            {
               prop.Value = defValue;
            }
         }

         // DefaultValue is set on every path; PropertyReset restores from it.
         prop.DefaultValue = defValue;
      }

      /// <summary>
      /// Returns the first property matching group, object, name and index, or null. A null or
      /// empty objName searches group-level properties instead of object properties, and null
      /// conf.Groups behaves as no groups.
      /// </summary>
      private static ConfigSetProperty FindProperty(ConfigSetFile conf, string groupName, string objName, string propName, int propIndex)
      {
         ConfigSetProperty property;
         if (!string.IsNullOrEmpty(objName))
            property = (from grp in conf.Groups ?? Enumerable.Empty<ConfigSetGroup>()
                        from obj in grp.Objects
                        from prop in obj.Properties
                        select new {grp, obj, prop}
                           into a
                           where a.grp.Name == groupName && a.obj.Name == objName && a.prop.Name == propName && a.prop.Index == propIndex
                           select a.prop).FirstOrDefault();
         else
            property = (from grp in conf.Groups ?? Enumerable.Empty<ConfigSetGroup>()
                        from prop in grp.Properties
                        select new {grp, prop}
                           into a
                           where a.grp.Name == groupName && a.prop.Name == propName && a.prop.Index == propIndex
                           select a.prop).FirstOrDefault();
         return property;
      }

      /// <summary>
      /// Create a model for UI
      /// </summary>
      private List<ConfigSetGroup> CreateModel()
      {
         // Group and object tuples carry the internal name in Item1 and the display name in Item2;
         // for objects, Item3 is how many indexed copies of each property to create.
         var pc = _configurationSetListManager.Product;
         var model = (from @group in pc.GetSettingGroups()
                      let props = pc.GetPropertyNames(@group.Item1)
                      select new ConfigSetGroup
                      {
                         // A group with at least one named object gets an empty group-level list;
                         // only object-less groups get one index of properties. GetNamedObjects is
                         // queried twice per group.
                         Name = @group.Item1,
                         LocalizedName = @group.Item2,
                         Objects = (from o in pc.GetNamedObjects(@group.Item1)
                                    select new ConfigSetObject
                                    {
                                       Name = o.Item1,
                                       LocalizedName = o.Item2,
                                       Properties = CreateProperties(props, o.Item3)
                                    }).ToList(),
                         Properties = pc.GetNamedObjects(@group.Item1).Count > 0 ? new List<ConfigSetProperty>() : CreateProperties(props, 1)
                      }).ToList();
         return model;
      }

      /// <summary>
      /// Makes indexCount copies of every descriptor, ordered by index and then by descriptor.
      /// Index 0 keeps the plain display name and later copies get a suffix, e.g. indexCount 3 and
      /// name "Port" give "Port", "Port(1)", "Port(2)". Dependencies resolve within this list at
      /// the same index, and an absent dependency leaves DependencyProperty null. An indexCount of
      /// zero gives an empty list.
      /// </summary>
      private static List<ConfigSetProperty> CreateProperties(List<ProductPropertyInfo> propertyNames, int indexCount)
      {
         var properties = new List<ConfigSetProperty>();
         for (var i = 0; i < indexCount; i++)
            properties.AddRange(propertyNames.Select(p => new ConfigSetProperty
            {
               Name = p.Key,
               LocalizedName = i == 0 ? p.Name : string.Format("{0}({1})", p.Name, i),
               Hidden = p.Hidden,
               Index = i,
               DependencyPropertyName = p.DependentProperty
            }));

         //set props for dependency properties
         foreach (var prop in properties.Where(prop => !string.IsNullOrEmpty(prop.DependencyPropertyName)))
            prop.DependencyProperty = properties.FirstOrDefault(a => a.Name == prop.DependencyPropertyName && a.Index == prop.Index);

         return properties;
      }

      /// <summary>
      /// Any change, including removal, marks the view model dirty; only added sets need the
      /// Validating hook, and removals leave it attached.
      /// </summary>
      private void ConfigurationsCollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
      {
         IsDirty = true;
         if (e.Action != NotifyCollectionChangedAction.Add)
            return;

         foreach (var config in e.NewItems.OfType<ConfigSetFile>())
            config.Validating += ValidateConfig;
      }

      /// <summary>
      /// Only "Name" is checked. A name equal to another set's, ignoring case, yields the localized
      /// error, and null means valid. The reference comparison stops a set from clashing with
      /// itself.
      /// </summary>
      private string ValidateConfig(object sender, string propertyName)
      {
         if (propertyName == "Name")
         {
            var conf = (ConfigSetFile)sender;
            if (Configurations.Any(c => c != conf && String.Equals(c.Name, conf.Name, StringComparison.OrdinalIgnoreCase)))
               return Resources_lng.ErrorNameAlreadyExists;
         }

         return null;
      }

      public ObservableCollection<ConfigSetFile> Configurations { get; set; }

      /// <summary>
      /// IsReadOnly and IsActiveConfigurationSet are computed from the selection, so they are
      /// notified alongside it.
      /// </summary>
      public ConfigSetFile SelectedConfig
      {
         get { return _selectedConfig; }
         set
         {
            if (_selectedConfig != value)
            {
               _selectedConfig = value;
               OnPropertyChanged("SelectedConfig");
               OnPropertyChanged("IsReadOnly");
               OnPropertyChanged("IsActiveConfigurationSet");
            }
         }
      }

      /// <summary>
      /// Notifies on every assignment, even when the value is unchanged.
      /// </summary>
      public bool IsEditable
      {
         get { return _isEditable; }
         set
         {
            _isEditable = value;
            OnPropertyChanged("IsEditable");
         }
      }

      /// <summary>
      /// True with no selection and for both the default and the active set, which disables delete
      /// and rename through CanDeleteOrRename.
      /// </summary>
      public bool IsReadOnly
      {
         get { return SelectedConfig == null || SelectedConfig.Name == ConfigurationSetListManager.DefaultConfigSetName || SelectedConfig.Name == _activeConfigSet; }
      }

      public bool IsActiveConfigurationSet
      {
         get { return (SelectedConfig != null) && (SelectedConfig.Name == _activeConfigSet); }
      }

      /// <summary>
      /// Adding fires CollectionChanged, which hooks validation and sets IsDirty before the new set
      /// is selected and put into edit mode.
      /// </summary>
      private void AddConfig()
      {
         var newConfig = CreateConfigSet(null);
         Configurations.Add(newConfig);
         SelectedConfig = newConfig;
         IsEditable = true;
      }

      /// <summary>
      /// Adding and saving both require every set to report IsValid.
      /// </summary>
      private bool CanAddConfig()
      {
         return Configurations.All(c => c.IsValid);
      }

      /// <summary>
      /// Removal goes through the collection, so ConfigurationsCollectionChanged marks the view
      /// model dirty.
      /// </summary>
      private void DeleteConfig()
      {
         Configurations.Remove(SelectedConfig);
      }

      private void RenameConfig()
      {
         IsEditable = true;
      }

      private bool CanDeleteOrRename()
      {
         return !IsReadOnly;
      }

      /// <summary>
      /// Builds the replacement list in current collection order. The active and default sets keep
      /// the manager's own instance rather than the edited copy, after pushing modified values to
      /// the product. Other sets are pruned in place, so the bound copies lose their non-overridden
      /// properties after saving.
      /// </summary>
      private void Save()
      {
         var configurations = new List<ConfigSetFile>();
         foreach (var conf in Configurations)
         {
            if (conf.Name == _activeConfigSet || conf.Name == ConfigurationSetListManager.DefaultConfigSetName)
            {
               //for active config set we need to save our values in the product
               SaveProductConfig(conf);
               //we should save file as is, otherwise update will not work correctly
               var original = _configurationSetListManager.Configurations.First(a => a.Name == conf.Name);
               // First throws if the manager holds no set with this name.
               configurations.Add(original);
            }
            else
            {
               foreach (var group in conf.Groups)
               {
                  // Order matters: properties go before the empty-object test and objects before
                  // the empty-group test, so a group holding only non-overridden values disappears
                  // entirely.
                  group.Properties.RemoveAll(a => !a.Overridden);
                  foreach (var obj in group.Objects)
                     obj.Properties.RemoveAll(a => !a.Overridden);
                  group.Objects.RemoveAll(a => a.Properties.Count == 0);
               }
               conf.Groups.RemoveAll(a => a.Objects.Count == 0 && a.Properties.Count == 0);
               configurations.Add(conf);
            }
         }
         // Replaces the manager's list wholesale, so sets deleted in the view are gone from it;
         // IsDirty is not reset.
         _configurationSetListManager.Configurations = configurations;
      }

      /// <summary>
      /// Set new values to the product
      /// </summary>
      private void SaveProductConfig(ConfigSetFile config)
      {
         // Only properties flagged Modified by PropertyUpdated or PropertyReset are written,
         // object properties first and then group-level ones.
         foreach (var group in config.Groups)
         {
            foreach (var obj in group.Objects)
               foreach (var prop in obj.Properties.Where(prop => prop.Modified))
                  SetValue(config, group, obj, prop);
            foreach (var prop in group.Properties.Where(prop => prop.Modified))
               SetValue(config, group, null, prop);
         }
      }

      /// <summary>
      /// Set new values to the product. If active changeset is currently used then new value will be applied.
      /// </summary>
      private void SetValue(ConfigSetFile config, ConfigSetGroup grp, ConfigSetObject obj, ConfigSetProperty prop)
      {
         // Same object and localized name fallback as in SetPropertyValue.
         var objName = obj == null ? null : obj.Name;
         var locName = obj == null ? null : obj.LocalizedName;
         if (string.IsNullOrEmpty(locName)) locName = objName;
         // The value always goes to the product, while the runtime manager receives it only when
         // overridden and null otherwise.
         if (config.Name == _activeConfigSet)
         {
            var setting = new ConfigSetSetting
            {
               GroupName = grp.Name,
               ObjectName = objName,
               LocalizedName = locName,
               Index = prop.Index,
               PropertyName = prop.Name
            };
            _configurationSetListManager.Product.SetSettingValue(setting, prop.Value);
            var value = prop.Overridden ? prop.Value : null;
            ConfigurationSetRuntimeManager.GetInstance(_activeConfigSet).SetSettingValue(grp.Name, objName, prop.Name, prop.Index, value);
         }

         // Independent of the active-set branch, so a set whose name matches both runs both.
         if (config.Name == ConfigurationSetListManager.DefaultConfigSetName)
         {
            //On each run of import/export tool first ConfigSet in Configuration List is always set as active configset.
            //So we need to make sure that active configset is uptodate with default, i.e. set rest of the settings that actived configset doesn't have.
            ConfigurationSetRuntimeManager.GetInstance(_activeConfigSet).GetSettingValue(grp.Name, objName, prop.Name, prop.Index, prop.Value);
            // The default's value reaches the product only where the active set's matching
            // property is not overridden, so active overrides keep precedence. First throws if no
            // set carries the active name.
            var activeConfig = Configurations.First(a => a.Name == _activeConfigSet);
            var srcProperty = FindProperty(activeConfig, grp.Name, obj != null ? obj.Name : null, prop.Name, prop.Index);
            if (!srcProperty.Overridden)
            {
               var setting = new ConfigSetSetting
               {
                  GroupName = grp.Name,
                  ObjectName = objName,
                  LocalizedName = locName,
                  Index = prop.Index,
                  PropertyName = prop.Name,
               };
               _configurationSetListManager.Product.SetSettingValue(setting, prop.Value);
            }
         }
      }

      private bool CanSave()
      {
         return Configurations.All(c => c.IsValid);
      }

      private void Help()
      {
         _configurationSetListManager.Product.ShowHelp(HelpTopicIds.EditConfigurationSetList);
      }

      private bool CanHelp()
      {
         return true;
      }

      /// <summary>
      /// Each read builds a new RelayCommand, so bindings get a fresh command object every time.
      /// </summary>
      public ICommand AddConfigCommand
      {
         get { return new RelayCommand(AddConfig, CanAddConfig); }
      }

      public ICommand DeleteConfigCommand
      {
         get { return new RelayCommand(DeleteConfig, CanDeleteOrRename); }
      }

      public ICommand RenameConfigCommand
      {
         get { return new RelayCommand(RenameConfig, CanDeleteOrRename); }
      }

      public ICommand SaveCommand
      {
         get { return new RelayCommand(Save, CanSave); }
      }

      public ICommand HelpCommand
      {
         get { return new RelayCommand(Help, CanHelp); }
      }

      /// <summary>
      /// The current value goes to UndoValue, the property returns to DefaultValue and loses its
      /// override, and Modified makes Save push it to the product. An object-less property passes
      /// an empty string as the object name to the product, unlike the null used in lookups here.
      /// </summary>
      public void PropertyReset(ConfigSetProperty prop, ConfigSetObject obj, ConfigSetGroup grp)
      {
         prop.UndoValue = prop.Value;
         prop.Value = prop.DefaultValue;
         prop.Modified = true;
         prop.Overridden = false;
         IsDirty = true;
         _configurationSetListManager.Product.PropertyReset(grp.Name, obj != null ? obj.Name : string.Empty, prop.Index, prop.Name, prop.Value, grp);
      }

      /// <summary>
      /// The product may adjust the edited value, and its return replaces prop.Value;
      /// SelectedConfig must be non-null. Outside the default set the property simply becomes
      /// overridden. Editing the default instead copies the new value into DefaultValue of the same
      /// property in every other set, and into Value where that set has not overridden it.
      /// </summary>
      public void PropertyUpdated(ConfigSetProperty prop, ConfigSetObject obj, ConfigSetGroup grp)
      {
         prop.Modified = true;
         prop.Value = _configurationSetListManager.Product.PropertyEdit(grp.Name, obj != null ? obj.Name : string.Empty, prop.Index, prop.Name, prop.Value, grp);
         IsDirty = true;
         prop.IsReadOnly = (SelectedConfig.Name == _activeConfigSet);
         if (SelectedConfig.Name != ConfigurationSetListManager.DefaultConfigSetName)
         {
            prop.Overridden = true;
            return;
         }

         //for default configset need to update dependents in overridden cfg sets
         var dependentProps = Configurations.Where(conf => conf.Name != SelectedConfig.Name).Select(conf => FindProperty(conf, grp.Name, obj != null ? obj.Name : null, prop.Name, prop.Index));
         foreach (var dprop in dependentProps)
         {
            dprop.DefaultValue = prop.Value;
            if (!dprop.Overridden)
               dprop.Value = prop.Value;
         }
      }

      /// <summary>
      /// Set by collection changes, resets and edits, and never cleared here; it raises no
      /// PropertyChanged.
      /// </summary>
      public bool IsDirty { get; set; }

      /// <summary>
      /// The handler is copied to a local before the null check, so an unsubscribe between check
      /// and call cannot cause a null invocation.
      /// </summary>
      [NotifyPropertyChangedInvocator]
      protected virtual void OnPropertyChanged(string propertyName)
      {
         PropertyChangedEventHandler handler = PropertyChanged;
         if (handler != null) handler(this, new PropertyChangedEventArgs(propertyName));
      }
   }
}
