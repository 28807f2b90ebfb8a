/*
 * Compares a saved snapshot of document-type classes with the current set to find classes that
 * were removed, renamed or moved. FromDocumentTypes builds a snapshot holding each type's id, name
 * and parent id as OldClassInfos. Save writes that snapshot as XML to class.dff in the base
 * folder, and FromDirectory reads it back later. CreateDiffs converts the current document types
 * the same way, matches them by id against the old list and fills Results. Only OldClassInfos is a
 * data member, so NewClassInfos, Results and the base path are not written to the file.
 */
using Agility.Server.Core.Model.Capture;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Runtime.Serialization;
using System.Xml;

namespace Galtarix.CEBPM.Server.Repository.Connector
{
  [DataContract]
  internal class ClassDiffer
  {
    private const string FileName = "class.dff";
    /// <summary>
    /// Built on first access through Serializer and then reused for every later read and write.
    /// </summary>
    private static DataContractSerializer _serializer;
    private string _basePath;

    /// <summary>
    /// Private, so instances come only from FromDocumentTypes or FromDirectory.
    /// </summary>
    private ClassDiffer(string basePath) => this._basePath = basePath;

    [DataMember(Name = "OldClassInfos")]
    internal List<ClassInfo> OldClassInfos { get; private set; }

    internal List<ClassInfo> NewClassInfos { get; private set; }

    internal List<ClassDiffResult> Results { get; private set; }

    internal string FullPath => Path.Combine(this._basePath, "class.dff");

    private static DataContractSerializer Serializer => ClassDiffer._serializer ?? (ClassDiffer._serializer = new DataContractSerializer(typeof (ClassDiffer)));

    internal static ClassDiffer FromDocumentTypes(
      string basePath,
      DocumentTypeCollection documentTypes)
    {
      if (basePath == null)
        throw new ArgumentNullException(nameof (basePath));
      // The checks run in this order: null path, then missing directory, then null collection. A
      // bad path is therefore reported before a null collection.
      return !Directory.Exists(basePath) ? throw new ArgumentException(string.Format((IFormatProvider) CultureInfo.InvariantCulture, "Directory {0} does not exist.", (object) basePath), basePath) : !((object) documentTypes == null) ? new ClassDiffer(basePath)
      {
        OldClassInfos = ClassDiffer.ToClassInfos((IEnumerable<DocumentType>) documentTypes)
      } : throw new ArgumentNullException(nameof (documentTypes));
    }

    internal static ClassDiffer FromDirectory(string basePath)
    {
      if (basePath == null)
        throw new ArgumentNullException(nameof (basePath));
      if (!Directory.Exists(basePath))
        throw new ArgumentException(string.Format((IFormatProvider) CultureInfo.InvariantCulture, "Directory {0} does not exist.", (object) basePath), basePath);
      string path = Path.Combine(basePath, "class.dff");
      // Returns null rather than throwing when no snapshot has been saved, so callers must check
      // for null.
      if (!File.Exists(path))
        return (ClassDiffer) null;
      using (StreamReader input = new StreamReader(path))
      {
        using (XmlReader reader = XmlReader.Create((TextReader) input))
        {
          // DataContractSerializer does not run the constructor, and the base path is not
          // persisted, so it is restored from the argument here.
          ClassDiffer classDiffer = (ClassDiffer) ClassDiffer.Serializer.ReadObject(reader);
          classDiffer._basePath = basePath;
          return classDiffer;
        }
      }
    }

    internal int CreateDiffs(DocumentTypeCollection documentTypes)
    {
      // Each old entry is looked up by id in the new list. An old id missing from the new list
      // yields Remove, and a matched id can yield both Rename and Move. A new id with no old entry
      // produces nothing. Example: old (A, "Invoice", null) and new (A, "Bill", B) give two
      // results for A. The method expects OldClassInfos to be set and returns the number of
      // results.
      List<ClassInfo> list = this.NewClassInfos = ClassDiffer.ToClassInfos((IEnumerable<DocumentType>) documentTypes);
      this.Results = new List<ClassDiffResult>();
      foreach (ClassInfo oldClassInfo in this.OldClassInfos)
      {
        ClassInfo newClassInfo = list.FirstOrDefault<ClassInfo>((Func<ClassInfo, bool>) (classInfo => classInfo.Id == oldClassInfo.Id));
        if (newClassInfo == null)
        {
          this.Results.Add(new ClassDiffResult()
          {
            Action = ClassAction.Remove,
            ClassId = oldClassInfo.Id
          });
        }
        else
        {
          if (newClassInfo.Name != oldClassInfo.Name)
            this.Results.Add(new ClassDiffResult()
            {
              Action = ClassAction.Rename,
              ClassId = oldClassInfo.Id
            });
          // Plain string comparison, so a type going from no parent (null) to having a parent id
          // counts as a Move.
          if (newClassInfo.Parent != oldClassInfo.Parent)
            this.Results.Add(new ClassDiffResult()
            {
              Action = ClassAction.Move,
              ClassId = oldClassInfo.Id
            });
        }
      }
      return this.Results.Count;
    }

    internal void Save()
    {
      // StreamWriter replaces any existing class.dff at FullPath.
      using (StreamWriter input = new StreamWriter(this.FullPath))
      {
        using (XmlWriter writer = XmlWriter.Create((TextWriter) input))
          ClassDiffer.Serializer.WriteObject(writer, (object) this);
      }
    }

    internal void Delete()
    {
      if (!File.Exists(this.FullPath))
        return;
      File.Delete(this.FullPath);
    }

    private static List<ClassInfo> ToClassInfos(
      IEnumerable<DocumentType> documentTypes)
    {
      List<ClassInfo> classInfos = new List<ClassInfo>();
      foreach (DocumentType documentType in documentTypes)
      {
        string parent = (string) null;
        // A type without a parent document type keeps a null parent, and CreateDiffs compares that
        // null as it is.
        if ((object) documentType.ParentDocumentType != null)
          parent = documentType.ParentDocumentType.Id;
        classInfos.Add(new ClassInfo(documentType.Identity.Id, documentType.Identity.Name, parent));
      }
      return classInfos;
    }
  }
}
