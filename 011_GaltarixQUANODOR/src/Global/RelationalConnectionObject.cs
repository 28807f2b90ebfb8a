/*
 * Holds the settings for one relational source and moves them in three ways: DataContract
 * serialization in the given Order, the copy constructor, and Save/Load to an XML element named by
 * ElementName. Save writes each set member as a child element, with the password as Base64 and the
 * enum as its number. Load reads the children back by name in any order and leaves members whose
 * element is absent at their current values, so loading into a new object keeps the constructor
 * defaults. Equals compares every member except PasswordIsClearText and LinesAsPreview.
 * GetHashCode hashes a subset of those members.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;
using System.Xml;

namespace Galtarix.QUANODOR.Global
{
    /// <summary>
    /// Connection settings of a relational database source. Password holds the bytes from
    /// Encrypter: clear bytes as the client sends them (PasswordIsClearText) until the server
    /// encrypts them in memory; only the encrypted bytes are meant to be saved.
    /// </summary>
    [DataContract]
    public class RelationalConnectionObject
    {
        private const string ElementName = "RelationalConnectionSettings";
        /// <summary>
        /// Save writes this as the first child. Load has no case for it, so Load reads it and drops
        /// it like any other unknown child.
        /// </summary>
        private const int Version = 1;

        /// <summary>
        /// Order fixes the member order for DataContract serialization. It is separate from the
        /// element order that Save uses.
        /// </summary>
        [DataMember(Order = 1)]
        public eRelationalServerType Type { get; set; }
        [DataMember(Order = 2)]
        public string Servername { get; set; }
        [DataMember(Order = 3)]
        public string Database { get; set; }
        [DataMember(Order = 4)]
        public string ViewOrTable { get; set; }
        [DataMember(Order = 5)]
        public bool UseWindowsAuthentification { get; set; }
        [DataMember(Order = 6)]
        public string Username { get; set; }
        [DataMember(Order = 7)]
        public byte[] Password { get; set; }
        [DataMember(Order = 8)]
        public bool PasswordIsClearText { get; set; }
        [DataMember(Order = 9)]
        public string StoredProcedureForAutomaticImport { get; set; }
        /// <summary>
        /// Only DataContract serialization and the copy constructor carry this value. Save, Load
        /// and Equals leave it out.
        /// </summary>
        [DataMember(Order = 10)]
        public int LinesAsPreview { get; set; }

        /// <summary>
        /// ViewOrTable, Password and StoredProcedureForAutomaticImport stay null here, so Save
        /// omits their elements until they are set.
        /// </summary>
        public RelationalConnectionObject()
        {
            Type = eRelationalServerType.MSSql;
            Servername = string.Empty;
            Database = string.Empty;
            Username = string.Empty;
            PasswordIsClearText = true;
            LinesAsPreview = 10;
        }

        public RelationalConnectionObject(RelationalConnectionObject source)
        {
            Type = source.Type;
            Servername = source.Servername;
            Database = source.Database;
            ViewOrTable = source.ViewOrTable;
            UseWindowsAuthentification = source.UseWindowsAuthentification;
            Username = source.Username;
            // Cloning keeps the copy's password bytes independent, so changing one object's array
            // in place does not change the other's.
            Password = (source.Password != null) ? (byte[])source.Password.Clone() : null;
            PasswordIsClearText = source.PasswordIsClearText;
            StoredProcedureForAutomaticImport = source.StoredProcedureForAutomaticImport;
            LinesAsPreview = source.LinesAsPreview;
        }

        public override bool Equals(object val)
        {
            RelationalConnectionObject other = val as RelationalConnectionObject;
            if (other == null)
            {
                return false;
            }
            // Arrays are compared by content. When either is null, they are equal only if both
            // are. Example: two separate arrays {1, 2} match, but {1, 2} and null do not.
            bool samePassword = (Password == null || other.Password == null) ? Password == other.Password : Password.SequenceEqual(other.Password);
            // String members use ordinal ==, so null and empty differ, and so do names that differ
            // only in case.
            return Type == other.Type && Servername == other.Servername && Database == other.Database &&
                ViewOrTable == other.ViewOrTable && UseWindowsAuthentification == other.UseWindowsAuthentification &&
                Username == other.Username && samePassword && StoredProcedureForAutomaticImport == other.StoredProcedureForAutomaticImport;
        }

        public override int GetHashCode()
        {
            // Hashes only these four members, and Equals compares all of them, so objects that are
            // Equal always get the same hash. Example: hash = (((17*31 + Type's hash)*31 +
            // h(Servername))*31 + h(Database))*31 + h(ViewOrTable), where a null member adds 0.
            return HashCodeCalculator.CalculateHashCode(new List<Object> { Type, Servername, Database, ViewOrTable });
        }

        /// <summary>
        /// The connection as the administration shows it; the password is never part of it.
        /// </summary>
        public override string ToString()
        {
            // Example: MSSql with Windows authentication, server db1, database Sales and view V
            // gives "Type=MSSql;Server=db1;Database=Sales;Integrated Security=True;Table/View=V".
            // A null ViewOrTable leaves the last field empty.
            string login = UseWindowsAuthentification ? "Integrated Security=True" : "User ID=" + Username;
            return string.Format("Type={0};Server={1};Database={2};{3};Table/View={4}", Type, Servername, Database, login, ViewOrTable);
        }

        /// <summary>
        /// Strings that are not set are left out, so Load keeps them unset.
        /// </summary>
        public void Save(XmlWriter writer)
        {
            void Write(string name, string value)
            {
                // Only null is skipped. An empty string still writes an empty element, which Load
                // reads back as an empty string rather than null.
                if (value != null)
                {
                    writer.WriteElementString(name, value);
                }
            }
            writer.WriteStartElement(ElementName);
            Write("Version", Version.ToString());
            // The enum is stored as a number, so renumbering its members changes how stored files
            // load, while renaming them does not.
            Write("Type", ((int)Type).ToString());
            Write("Servername", Servername);
            Write("Database", Database);
            Write("ViewOrTable", ViewOrTable);
            Write("UseWindowsAuthentification", XmlConvert.ToString(UseWindowsAuthentification));
            Write("Username", Username);
            // Base64 turns arbitrary bytes into valid XML text. Load reverses it with
            // Convert.FromBase64String.
            Write("Password", Password == null ? null : Convert.ToBase64String(Password));
            Write("PasswordIsClearText", XmlConvert.ToString(PasswordIsClearText));
            Write("StoredProcedureForAutomaticImport", StoredProcedureForAutomaticImport);
            writer.WriteEndElement();
        }

        /// <summary>
        /// Reads the element that Save wrote; the reader stands on its start tag and is left on
        /// its end tag. passwordEncryptionSuccessfull is false when a password was stored in
        /// clear text.
        /// </summary>
        public void Load(XmlReader reader, ref bool passwordEncryptionSuccessfull)
        {
            // A self-closed element has no end tag to stop at, so the loop is skipped and the
            // reader stays on that element.
            bool empty = reader.IsEmptyElement;
            // Each Read advances one node. The loop ends at this element's own end tag, or when
            // the input runs out.
            while (!empty && reader.Read() && !(reader.NodeType == XmlNodeType.EndElement && reader.Name == ElementName))
            {
                // Whitespace, comments and the end tags of children are passed over here.
                if (reader.NodeType != XmlNodeType.Element)
                {
                    continue;
                }
                string name = reader.Name;
                string value = reader.ReadString();
                // Names without a case fall through and change nothing.
                switch (name)
                {
                    // int.Parse throws FormatException on non-numeric text. A number with no
                    // matching enum member is cast without error.
                    case "Type": Type = (eRelationalServerType)int.Parse(value); break;
                    case "Servername": Servername = value; break;
                    case "Database": Database = value; break;
                    case "ViewOrTable": ViewOrTable = value; break;
                    // XmlConvert.ToBoolean accepts "true", "false", "1" and "0" and throws
                    // FormatException on any other text.
                    case "UseWindowsAuthentification": UseWindowsAuthentification = XmlConvert.ToBoolean(value); break;
                    case "Username": Username = value; break;
                    // Text that is not valid Base64 throws FormatException.
                    case "Password": Password = Convert.FromBase64String(value); break;
                    case "PasswordIsClearText": PasswordIsClearText = XmlConvert.ToBoolean(value); break;
                    case "StoredProcedureForAutomaticImport": StoredProcedureForAutomaticImport = value; break;
                }
            }
            // True when there is no password or its bytes are marked as not clear text. Example:
            // loading a file that has a Password element but no PasswordIsClearText element into a
            // new object keeps the default true, so this yields false.
            passwordEncryptionSuccessfull = (Password == null) || !PasswordIsClearText;
        }
    }
}
