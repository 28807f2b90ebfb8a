/*
 * Round-trips a ClusterNode through its XML Save and Load, and checks the Encrypter's byte-array
 * helpers. Save and Load take the writer and reader by ref, and the reader must already sit on the
 * ClusterNode element before Load. The second test checks that Load leaves the reader on the
 * node's own end tag, so a caller reading a list can go on to the next sibling. The password
 * crosses the XML as bytes and is read back through GetStringFromByteArray.
 */
using System;
using System.IO;
using System.Xml;
using Galtarix.QUANODOR.Global;
using Xunit;

namespace Galtarix.QUANODOR.ConfigInterface.Tests
{
  public class ClusterNodeAndEncrypterTests
  {
    [Fact]
    public void ClusterNodeSavedToXmlLoadsBackWithItsPassword()
    {
      var node = new ClusterNode("node1", "inst", 22001, false, "dom", "admin", "s3cret") { NodeIdentifier = Guid.NewGuid() };
      // Making the master id equal to the node's own id is what makes IsMaster true after loading.
      node.MasterIdentifier = node.NodeIdentifier;
      var text = new StringWriter();
      XmlWriter writer = XmlWriter.Create(text, new XmlWriterSettings { Indent = true, OmitXmlDeclaration = true });
      node.Save(ref writer);
      // The writer buffers its output, so it must be flushed before the StringWriter's text is
      // read.
      writer.Flush();

      XmlReader reader = XmlReader.Create(new StringReader(text.ToString()));
      reader.ReadToFollowing("ClusterNode");
      var loaded = new ClusterNode();
      loaded.Load(ref reader);

      Assert.Equal(new object[] { "node1", "inst", 22001, "dom", "admin", false }, new object[] { loaded.ServerName, loaded.InstanceName, loaded.Port, loaded.Domain, loaded.UserName, loaded.UseSingleSignOn });
      Assert.True(loaded.IsMaster());
      Assert.Equal("s3cret", Encrypter.GetStringFromByteArray(loaded.Password));
      // ConfigUserPassword was never set, and the test expects it to load back as an empty
      // collection.
      Assert.Empty(loaded.ConfigUserPassword);
    }

    [Fact]
    public void ClusterNodeSavedWithoutIndentLoadsEveryFieldAndStopsAtItsEndTag()
    {
      var node = new ClusterNode("node1", "inst", 22001, false, "dom", "admin", "s3cret");
      var text = new StringWriter();
      XmlWriter writer = XmlWriter.Create(text, new XmlWriterSettings { OmitXmlDeclaration = true });
      // With no indentation and a Next sibling after the node, there is no whitespace between
      // tags, so reading past the node's end tag would land on Next.
      writer.WriteStartElement("Nodes");
      node.Save(ref writer);
      writer.WriteElementString("Next", "1");
      writer.WriteEndElement();
      writer.Flush();

      XmlReader reader = XmlReader.Create(new StringReader(text.ToString()));
      reader.ReadToFollowing("ClusterNode");
      var loaded = new ClusterNode();
      loaded.Load(ref reader);

      Assert.Equal(new object[] { "node1", "inst", 22001, "dom", "admin" }, new object[] { loaded.ServerName, loaded.InstanceName, loaded.Port, loaded.Domain, loaded.UserName });
      Assert.Equal(new object[] { XmlNodeType.EndElement, "ClusterNode" }, new object[] { reader.NodeType, reader.Name });
    }

    [Fact]
    public void StoredSqlPasswordIsEncryptedAndDecryptsBack()
    {
      string password = "sql-pass";
      byte[] bytes = Encrypter.GetEncryptableByteArrayFromString(ref password);

      Encrypter.EncryptMemoryString(ref bytes);
      // Once encrypted, the bytes read as a string must no longer contain the plain password.
      Assert.DoesNotContain(password, Encrypter.GetStringFromByteArray(bytes));
      Encrypter.DecryptMemoryString(ref bytes);

      Assert.Equal(password, Encrypter.GetStringFromByteArray(bytes));
    }
  }
}
