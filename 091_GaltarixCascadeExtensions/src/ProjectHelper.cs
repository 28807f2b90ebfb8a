/*
 * Builds and fills in Galtarix Cascade project objects for document extraction. CreateBaseProject
 * activates licensing, then creates a project with one table model named TABLE_MODEL_NAME and sets
 * the default amount formatter to decimal comma. Each Create method appends a named locator
 * definition to a given class through AddLocatorDef. All of them except CreateScriptLocator then
 * attach a newly created locator method. The field helpers add field definitions that point back
 * to a locator and, for table fields, to the table model, purely by name, so the strings passed in
 * must match those already in the class and project.
 */
using System;
using System.Runtime.InteropServices;
using Galtarix.Cascade.AdvZoneLoc;
using Galtarix.Cascade.DBLoc;
using Galtarix.Cascade.FormatLoc;
using Galtarix.Cascade.InvoiceEvaluator;
using Galtarix.Cascade.InvoiceLoc;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.StandardEvaluator;
using Galtarix.Cascade.TableLoc;

namespace Galtarix.Cascade.Extensions
{
    public static class ProjectHelper
    {
        #region Table constants

        /// <summary>
        /// Name of the single table model added by AddTableModel; CreateTrainableTableLocator and
        /// AddTableFieldDefToClass refer to the model through this same string, so all three stay
        /// in step only while they share this constant.
        /// </summary>
        public const string TABLE_MODEL_NAME = "TableModel";
        public const string TABLE_FIELD = "TableField";

        #endregion

        #region Tgl constants
        /// <summary>
        /// Sub field names given to the trainable group locator; through AddFieldsByLocator they
        /// would become field name suffixes, e.g. "Tgl_CarrierRef" for a locator named "Tgl".
        /// </summary>
        public const string TGL_DELIVERY_NUMBER_FIELD_NAME = "DeliveryNumber";
        public const string TGL_CARRIER_REF_FIELD_NAME = "CarrierRef";
        #endregion

        #region Basic members

        /// <summary>
        /// Licensing is activated before the project is constructed, then the table model is added
        /// and the default amount formatter adjusted, so callers receive a project ready for
        /// classes and locators.
        /// </summary>
        public static CscProject CreateBaseProject()
        {
            InitLicensing();

            var project = new CscProject();
            AddTableModel(project);
            ConfigureAmountFormatter(project);

            return project;
        }

        private static void InitLicensing()
        {
            CscProjectLicensing licensing = new CscProjectLicensing();
            licensing.ActivateLicense("LICENSEE_PLACEHOLDER", "endless", "", 0);
        }

        private static void ConfigureAmountFormatter(CscProject project)
        {
            // The formatter is looked up by the name stored in DefaultAmountFormatter; the
            // explicit cast throws InvalidCastException if that entry is not a CscAmountFormatter.
            var csc_amount_formatter = (CscAmountFormatter)(project.FieldFormatters.get_ItemByName(project.DefaultAmountFormatter));
            csc_amount_formatter.AmountFormat = CscAmountFormatType.DecimalComma;
        }

        private static void AddTableModel(CscProject project)
        {
            CscTableModel tableModel = new CscTableModel
            {
                Name = TABLE_MODEL_NAME
            };

            project.TableModels.Add(tableModel);
        }
        #endregion

        #region LocatorDef-Creation

        public static CscLocatorDef CreateAmountGroupLocator(CscClass cscClass, string locatorName)
        {
            CscLocatorDef locatorDef = AddLocatorDef(cscClass, locatorName);
            CscGerAmountExtraction amountExtraction = new CscGerAmountExtraction();
            locatorDef.AssignLocatorMethod(amountExtraction);

            return locatorDef;
        }

        public static CscLocatorDef CreateDateGroupLocator(CscClass cscClass, string locatorName)
        {
            CscLocatorDef locatorDef = AddLocatorDef(cscClass, locatorName);
            CscGerDatesExtraction datesExtraction = new CscGerDatesExtraction();
            locatorDef.AssignLocatorMethod(datesExtraction);

            // Unlike the other creators, the date locator gets its field definitions immediately:
            // one per sub field of the assigned method, or a single "<name>_Field" when it reports
            // none.
            ProjectHelper.AddFieldsByLocator(locatorDef, cscClass);
            return locatorDef;
        }

        public static CscLocatorDef CreateOrderGroupLocator(CscClass cscClass, string locatorName)
        {
            CscLocatorDef locatorDef = AddLocatorDef(cscClass, locatorName);
            CscGerOrderExtraction orderExtraction = new CscGerOrderExtraction();
            locatorDef.AssignLocatorMethod(orderExtraction);

            return locatorDef;
        }

        public static CscLocatorDef CreateTrainableGroupLocator(CscClass cscClass, string locatorName)
        {
            CscLocatorDef locatorDef = AddLocatorDef(cscClass, locatorName);
            CscGeneralGroupLocator trainableGroupLocator = new CscGeneralGroupLocator();
            // Two sub fields are added and then the entry at index 0 is removed before the method
            // is assigned; whatever list remains is what AddFieldsByLocator would turn into
            // fields.
            trainableGroupLocator.AddSubField(TGL_DELIVERY_NUMBER_FIELD_NAME);
            trainableGroupLocator.AddSubField(TGL_CARRIER_REF_FIELD_NAME);
            trainableGroupLocator.DeleteSubFieldByIndex(0);
            locatorDef.AssignLocatorMethod(trainableGroupLocator);

            return locatorDef;
        }

        public static CscLocatorDef CreateTrainableTableLocator(CscClass cscClass, string locatorName)
        {
            CscLocatorDef locatorDef = AddLocatorDef(cscClass, locatorName);
            CscTableLocator tableLocator = new CscTableLocator();
            // The table locator refers to the table model only by name, so the class's project
            // needs a model called TABLE_MODEL_NAME, as CreateBaseProject provides.
            tableLocator.TableDefSettings.TableModelName = TABLE_MODEL_NAME;
            tableLocator.EnableTraining = true;
            locatorDef.AssignLocatorMethod(tableLocator);

            return locatorDef;
        }

        public static CscLocatorDef CreateDatabaseLocator(CscClass cscClass, string locatorName)
        {
            CscLocatorDef locatorDef = AddLocatorDef(cscClass, locatorName);
            CscDatabaseLocator databaseLocator = new CscDatabaseLocator();
            locatorDef.AssignLocatorMethod(databaseLocator);

            return locatorDef;
        }

        public static CscLocatorDef CreateFormatLocator(CscClass cscClass, string locatorName)
        {
            CscLocatorDef locatorDef = AddLocatorDef(cscClass, locatorName);
            CscRegExpLocator regExpLocator = new CscRegExpLocator();
            locatorDef.AssignLocatorMethod(regExpLocator);

            return locatorDef;
        }

        public static CscLocatorDef CreateStandardEvaluator(CscClass cscClass, string locatorName)
        {
            CscLocatorDef locatorDef = AddLocatorDef(cscClass, locatorName);
            CscStandardEvaluator standardEvaluator = new CscStandardEvaluator();
            locatorDef.AssignLocatorMethod(standardEvaluator);

            return locatorDef;
        }


        public static CscLocatorDef CreateScriptLocator(CscClass cscClass, string locatorName)
        {
            CscLocatorDef locatorDef = AddLocatorDef(cscClass, locatorName);
            // No locator method is assigned; the definition carries only its name and the
            // FireScriptEvent flag.
            locatorDef.FireScriptEvent = true;

            return locatorDef;
        }

        public static CscLocatorDef CreateAdvancedEvaluator(CscClass cscClass, string locatorName)
        {
            CscLocatorDef locatorDef = AddLocatorDef(cscClass, locatorName);
            CscInvoiceEvaluator invoiceEvaluator = new CscInvoiceEvaluator();
            locatorDef.AssignLocatorMethod(invoiceEvaluator);

            return locatorDef;
        }


        public static CscLocatorDef CreateAdvancedZoneLocator(CscClass cscClass, string locatorName)
        {
            CscLocatorDef locatorDef = AddLocatorDef(cscClass, locatorName);
            CscAdvZoneLocator advancedZoneLocator = new CscAdvZoneLocator();
            locatorDef.AssignLocatorMethod(advancedZoneLocator);

            return locatorDef;
        }

        #endregion

        #region LocatorDefinition members

        /// <summary>
        /// Shared by every Create method: makes a definition with the given name, appends it to the
        /// class's Locators collection and returns it so the caller can assign a method. Duplicate
        /// names are not checked here.
        /// </summary>
        private static CscLocatorDef AddLocatorDef(CscClass cscClass, string locatorName)
        {
            CscLocatorDefs locators = cscClass.Locators;
            CscLocatorDef result = new CscLocatorDef
            {
                Name = locatorName
            };

            locators.Add(result);
            return result;
        }

        #endregion

        #region FieldDef members

        public static void AddFieldsByLocator(CscLocatorDef locatorDef, CscClass cscClass)
        {
            // A locator without sub fields still yields one field: the fallback sub field "Field"
            // gives e.g. "Amounts_Field" for a locator named "Amounts". The loop below does not
            // run in that case, so only one branch adds fields.
            if (locatorDef.SubFieldCount == 0)
            {
                AddFieldDefToClass(cscClass, locatorDef.Name, "Field");
            }

            // Sub fields are read by index from 0 to SubFieldCount - 1; for locator "Order" with
            // sub fields "Number" and "Date" this adds "Order_Number" and "Order_Date".
            for (int i = 0; i < locatorDef.SubFieldCount; i++)
            {
                string subFieldName = locatorDef[i];
                AddFieldDefToClass(cscClass, locatorDef.Name, subFieldName);
            }
        }

        public static CscFieldDef AddFieldDefToClass(CscClass cscClass, string locatorName, string subFieldName)
        {
            // A null or empty sub field gives the bare locator name, ("Total", "") → "Total";
            // otherwise ("Total", "Net") → "Total_Net". The sub field string is stored unchanged
            // in LocatorSubField.
            string fieldName = !string.IsNullOrEmpty(subFieldName) ? String.Format("{0}_{1}", locatorName, subFieldName) : String.Format("{0}", locatorName);

            CscFieldDef fieldDef = new CscFieldDef
            {
                Name = fieldName,
                LocatorSubField = subFieldName
            };
            cscClass.Fields.Add(fieldDef);
            // The locator link is set by name after the field has been added to the class's Fields
            // collection.
            fieldDef.Locator = locatorName;

            return fieldDef;
        }

        /// <summary>
        /// Same naming as AddFieldDefToClass, but the field is also bound to the table model named
        /// TABLE_MODEL_NAME, the one created in CreateBaseProject and used by
        /// CreateTrainableTableLocator.
        /// </summary>
        public static CscFieldDef AddTableFieldDefToClass(CscClass cscClass, string locatorName, string subFieldName)
        {
            string fieldName = !string.IsNullOrEmpty(subFieldName) ? String.Format("{0}_{1}", locatorName, subFieldName) : String.Format("{0}", locatorName);

            CscFieldDef fieldDef = new CscFieldDef
            {
                Name = fieldName,
                LocatorSubField = subFieldName
            };
            cscClass.Fields.Add(fieldDef);

            fieldDef.TableModelName = TABLE_MODEL_NAME;
            fieldDef.Locator = locatorName;

            return fieldDef;
        }

        /// <summary>
        /// Adds a field with a name only: no locator, sub field or table model is set, so this
        /// method ties the field to no locator definition.
        /// </summary>
        public static CscFieldDef AddFieldDefToClass(CscClass cscClass, string fieldDefName)
        {
            CscFieldDef fieldDef = new CscFieldDef
            {
                Name = fieldDefName
            };
            cscClass.Fields.Add(fieldDef);

            return fieldDef;
        }
        #endregion
    }
}
