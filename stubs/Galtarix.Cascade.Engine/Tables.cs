// Stand-in for the native document engine (see EngineObject.cs): the project's global table columns and the columns
// of its table models. A global column has an ID of its own, by which it is found, checked and removed; a column that
// the user creates takes the next ID above those that the engine fixes for its default columns (CscGlobalColumnIDs)
// and above those in use. A table model's column refers to a global column by its ID, is shown until it is hidden,
// and can be pointed at another global column (SwapGCID). A table model is added under a name of its own: Add refuses a
// name that another model has, as the engine refuses it. A global column shows the default of its names by language.
using System;
using System.Linq;
using Galtarix.Cascade.Project;

namespace Galtarix.Cascade.Engine
{
    internal partial class CscGlobalColumnsClass
    {
        private CscGlobalColumnClass ByID(int ID) => Items.OfType<CscGlobalColumnClass>().FirstOrDefault(c => c.ID == ID);

        public override CscGlobalColumn Create()
        {
            int fixedIDs = Enum.GetValues(typeof(CscGlobalColumnIDs)).Cast<int>().Max();
            var column = new CscGlobalColumnClass();
            column.Values["ID"] = Items.OfType<CscGlobalColumnClass>().Select(c => c.ID).Concat(new[] { fixedIDs }).Max() + 1;
            return (CscGlobalColumn)AddItem(column, -1);
        }

        public override CscGlobalColumn ItemByID(int ID) => ByID(ID);

        public override CscGlobalColumn get_ItemByID(int ID) => ByID(ID);

        public override bool ItemExists(int ID) => ByID(ID) != null;

        public override int get_ItemID(int Index) => ((CscGlobalColumnClass)Items[Index]).ID;

        public override void RemoveByID(int ID)
        {
            var column = ByID(ID) ?? throw new ArgumentException("The project has no global column " + ID, "ID");
            Items.Remove(column);
        }
    }

    internal partial class CscGlobalColumnClass
    {
        public override string DisplayName => DisplayNameLocalizations.Default;
    }

    internal partial class CscTableModelsClass
    {
        public override void Add(CscTableModel pNewTableModel)
        {
            string name = ((EngineObject)Unwrap(pNewTableModel)).NameOf();
            if (ItemExists(name)) throw new ArgumentException("The project already has a table model " + name);
            base.Add(pNewTableModel);
        }
    }

    internal partial class CscModelColumnClass
    {
        public CscModelColumnClass()
        {
            Values["Visible"] = true;
        }
    }

    internal partial class CscModelColumnsClass
    {
        /// <summary>The column that refers to the old global column refers to the new one.</summary>
        public override void SwapGCID(int OldGCID, int NewGCID)
        {
            var column = Items.OfType<CscModelColumnClass>().FirstOrDefault(c => (int)c.GlobalColumnID == OldGCID)
                ?? throw new ArgumentException("The table model has no column of the global column " + OldGCID, "OldGCID");
            column.GlobalColumnID = (CscGlobalColumnIDs)NewGCID;
        }
    }
}
