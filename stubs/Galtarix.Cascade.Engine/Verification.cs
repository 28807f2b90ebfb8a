// Stand-in for the engine's verification: a document's fields and a folder's fields are the verification items that
// the verification form shows (ICscXDocVerificationItem); a class (a folder definition) marks the field it is told is
// verified (FieldVerified), and a document is verified when all its fields are.
using System.Linq;
using Galtarix.Cascade.XDoc;

namespace Galtarix.Cascade.Engine
{
    internal partial class CscXDocFieldClass : ICscXDocVerificationItem
    {
        CscValidationItemOwnerType ICscXDocVerificationItem.OwnerType => CscValidationItemOwnerType.CscValidationItemOwnerTypeXDoc;

        bool ICscXDocVerificationItem.IsCell => false;

        string ICscXDocVerificationItem.ErrorDescription => Get<string>("ErrorDescription") ?? string.Empty;

        /// <summary>The text as validation left it: the field's text until verification confirms a keyed one.</summary>
        string ICscXDocVerificationItem.ValidatedText => Values.ContainsKey("ValidatedText") ? Get<string>("ValidatedText") : Text;

        bool ICscXDocVerificationItem.Verified
        {
            get { return Verified; }
            set { Set("Verified", value); }
        }
    }

    internal partial class CscXFolderFieldClass : ICscXDocVerificationItem
    {
        CscValidationItemOwnerType ICscXDocVerificationItem.OwnerType => CscValidationItemOwnerType.CscValidationItemOwnerTypeXFolder;

        bool ICscXDocVerificationItem.IsCell => false;

        int ICscXDocVerificationItem.Index => Get<int>("Index");

        string ICscXDocVerificationItem.ValidatedText => Values.ContainsKey("ValidatedText") ? Get<string>("ValidatedText") : Text;
    }

    internal partial class CscXDocumentClass
    {
        /// <summary>Verified when every field of the document is (a document without fields: as set).</summary>
        public override bool Verified
        {
            get
            {
                var fields = ((CscXDocFieldsClass)Fields).Items.Cast<CscXDocFieldClass>().ToList();
                return fields.Count == 0 ? base.Verified : fields.All(item => item.Verified);
            }
        }
    }

    internal partial class CscClassClass
    {
        public override void FieldVerified(CscXDocument pXDoc, int FieldIndex)
        {
            var field = As<CscXDocFieldClass>(As<CscXDocumentClass>(pXDoc).Fields.get_ItemByIndex(FieldIndex));
            field.Values["Verified"] = true;
        }
    }

    internal partial class CscFolderDefClass
    {
        public override void FieldVerified(CscXFolder pXFolder, int FieldIndex)
        {
            As<CscXFolderFieldClass>(As<CscXFolderClass>(pXFolder).Fields.ItemByIndex(FieldIndex)).Verified = true;
        }
    }
}
