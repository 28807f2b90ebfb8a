using System.Linq;
using System.Xml.Linq;
using Galtarix.Cascade.Project;
using Galtarix.Memphis.Forms;

namespace Galtarix.Cascade.Extensions
{
    /// <summary>
    /// Provides extension members for MPS Profile from CSC projects.
    /// </summary>
    public static class MpsRecogProfilesExtensions
    {
        public static string RecogProfileAttributeGuid = "guid";
        /// <summary>
        /// Converts a <see cref="Galtarix.Cascade.Project.IMpsRecogProfiles"/> into <see cref="IndexedCollection{TMemphisIndexedCollectionType, TIndexedCollectionItem}"/>
        /// </summary>
        /// <param name="indexedCollection"></param>
        /// <returns></returns>
        public static IndexedCollection<Galtarix.Cascade.Project.IMpsRecogProfiles, Galtarix.Cascade.Project.IMpsRecogProfile> AsEnumerable(this Galtarix.Cascade.Project.IMpsRecogProfiles indexedCollection)
        {
            return new IndexedCollection<Galtarix.Cascade.Project.IMpsRecogProfiles, Galtarix.Cascade.Project.IMpsRecogProfile>(indexedCollection, () => indexedCollection.Count, index => indexedCollection[index]);
        }

        /// <summary>
        /// Copy the source profile to a destinataion profile. 
        /// But will filled the information about profile name, GUID and ID.
        /// </summary>
        /// <param name="recogProfiles"></param>
        /// <param name="profileSource">source profile</param>
        /// <param name="profileDest">destination profile</param>
        /// <param name="profileName">set the name of tdestination profile.</param>
        public static void CopyProfile(this Galtarix.Memphis.Forms.IMpsRecogProfiles recogProfiles, Galtarix.Memphis.FR.IMpsRecogProfile profileSource, Galtarix.Memphis.FR.IMpsRecogProfile profileDest, string profileName)
        {
            // The source DataXML must be well-formed, or Parse throws. The copy gets the
            // destination's GUID, and a missing guid attribute is added.
            XElement xmlProfile = XElement.Parse(profileSource.DataXML);
            XAttribute xmlguid = xmlProfile.Attributes(RecogProfileAttributeGuid).FirstOrDefault();
            if (xmlguid == null)
            {
                xmlguid = new XAttribute(RecogProfileAttributeGuid, profileDest.GUID);
                xmlProfile.Add(xmlguid);
            }
            else
            {
                xmlguid.Value = profileDest.GUID;
            }

            profileDest.DataXML = xmlProfile.ToString();
            // The ID and the unique name are assigned before Append. GetUniqueName can change
            // profileName through ref, and the changed name is then used.
            profileDest.ID = recogProfiles.GetNextId(true);
            recogProfiles.GetUniqueName(ref profileName);
            profileDest.Name = profileName;
            recogProfiles.Append(profileDest);

        }
    }
}
