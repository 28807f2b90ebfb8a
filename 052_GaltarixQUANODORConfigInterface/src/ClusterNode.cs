/*
 * Holds one server instance of a cluster: its address, the Windows credentials used to reach it,
 * its identity Guids and status, and live config and streaming proxies. The data-contract members
 * travel over WCF, while Save and Load carry most of the same fields as child elements of a
 * ClusterNode XML element. Identity rests on NodeIdentifier alone, which Equals, GetHashCode and
 * IsMaster all compare. The proxies are part of neither serialization and are closed by the
 * finalizer.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using System.Xml;
using Galtarix.QUANODOR.Global;
using System.ServiceModel;

namespace Galtarix.QUANODOR.ConfigInterface
{
  [DataContract]
  public class ClusterNode
  {
    private const int Version = 1;

    [DataMember(Order = 1)]
    public string ServerName { get; set; }

    [DataMember(Order = 2)]
    public string InstanceName { get; set; }

    [DataMember(Order = 3)]
    public int Port { get; set; }

    [DataMember(Order = 6)]
    public bool UseSingleSignOn { get; set; }

    [DataMember(Order = 7)]
    public string Domain { get; set; }

    [DataMember(Order = 8)]
    public string UserName { get; set; }

    [DataMember(Order = 9)]
    public byte[] Password { get; set; }

    [DataMember(Order = 10)]
    public string CorrespondingLoadBalancer { get; set; }

    [DataMember(Order = 11)]
    public Guid NodeIdentifier { get; set; }

    [DataMember(Order = 12)]
    public Guid MasterIdentifier { get; set; }

    [DataMember(Order = 13)]
    public Guid LoadBalancerIdentifier { get; set; }

    [DataMember(Order = 14)]
    public eClusterNodeStatus ClusterNodeStatus { get; set; }

    [DataMember(Order = 15)]
    public bool ForceReplication { get; set; }

    [DataMember(Order = 16)]
    public string ConfigUserName { get; set; }

    [DataMember(Order = 17)]
    public byte[] ConfigUserPassword { get; set; }

    /// <summary>
    /// Live connections rather than data members, so neither WCF serialization nor Save carries
    /// them.
    /// </summary>
    public QUANODORConfigProxy ConfigProxy { get; set; }
    public QUANODORStreamingProxy StreamingProxy { get; set; }

    public ClusterNode(string servername, string instanceName, int port, bool singleSignOn, string domain, string clientUsername, string clientUserPassword)
      : this(servername, instanceName, port, singleSignOn, domain, clientUsername, clientUserPassword, eClusterNodeStatus.Locked) { }

    public ClusterNode(string servername, string instanceName, int port, bool singleSignOn, string domain, string clientUsername, string clientUserPassword, eClusterNodeStatus status)
    {
      ServerName = servername;
      InstanceName = instanceName;
      Port = port;
      UseSingleSignOn = singleSignOn;
      Domain = domain;
      ClusterNodeStatus = status;

      UserName = clientUsername;
      // The plain-text password is not kept; only the bytes returned by Encrypter are stored, and
      // Save later writes them as Base64.
      byte[] rawPassword = Encrypter.GetEncryptedPasswordBytes(clientUserPassword);
      Password = rawPassword;

      ConfigUserName = string.Empty;
      ConfigUserPassword = new byte[0];

      CorrespondingLoadBalancer = string.Empty;
      // new Guid() is Guid.Empty, so until a real identifier is assigned the node is not master
      // and equals any other node whose identifier is also unset.
      NodeIdentifier = new Guid();
      ConfigProxy = null;
    }

    /// <summary>
    /// Only the identifier, proxy and status are set here; the strings and both password arrays
    /// stay null until Load or the setters fill them.
    /// </summary>
    public ClusterNode()
    {
      NodeIdentifier = new Guid();
      ConfigProxy = null;
      ClusterNodeStatus = eClusterNodeStatus.Locked;
    }

    /// <summary>
    /// Runs on the finalizer thread at no set time, so the proxies stay open until the garbage
    /// collector finalizes the node.
    /// </summary>
    ~ClusterNode()
    {
      if (ConfigProxy != null)
        ConfigProxy.CloseProxy();
      if (StreamingProxy != null)
        StreamingProxy.CloseProxy();
    }

    public override string ToString()
    {
      // Example: a master srv1/Main on port 22000 prints "MasterNode srv1/Main:22000"; any other
      // node prints the same with "ClusterNode".
      if (IsMaster())
        return string.Format("MasterNode {0}/{1}:{2}", ServerName, InstanceName, Port);

      return string.Format("ClusterNode {0}/{1}:{2}", ServerName, InstanceName, Port);
    }

    public override bool Equals(object otherNode)
    {
      ClusterNode otherClusterNode = otherNode as ClusterNode;
      if (otherClusterNode == null)
        return false;

      if (ReferenceEquals(otherNode, this))
        return true;

      // Name and port play no part, and GetHashCode hashes the same single value, so the two stay
      // consistent.
      return NodeIdentifier == otherClusterNode.NodeIdentifier;
    }

    public override int GetHashCode()
    {
      List<object> toHash = new List<object> { NodeIdentifier };
      return Global.HashCodeCalculator.CalculateHashCode(toHash);
    }

    public bool IsMaster()
    {
      // A node is master when its own identifier is the recorded master identifier; the Empty
      // check stops a node with both Guids unset from counting.
      return MasterIdentifier == NodeIdentifier && NodeIdentifier != Guid.Empty;
    }

    /// <summary>
    /// ClusterNodeStatus, CorrespondingLoadBalancer and ForceReplication are not written, so a
    /// loaded node keeps whatever values it already had for them.
    /// </summary>
    public void Save(ref XmlWriter writer)
    {
      writer.WriteStartElement("ClusterNode");

      writer.WriteStartElement("Version");
      writer.WriteValue(Version);
      writer.WriteEndElement();

      writer.WriteStartElement("Servername");
      writer.WriteValue(ServerName);
      writer.WriteEndElement();

      writer.WriteStartElement("InstanceName");
      writer.WriteValue(InstanceName);
      writer.WriteEndElement();

      writer.WriteStartElement("Port");
      writer.WriteValue(Port);
      writer.WriteEndElement();

      writer.WriteStartElement("NodeIdentifier");
      writer.WriteValue(NodeIdentifier.ToString());
      writer.WriteEndElement();

      // This tag is the one Load matches, so renaming it means changing both methods.
      writer.WriteStartElement("MaserIdentifier");
      writer.WriteValue(MasterIdentifier.ToString());
      writer.WriteEndElement();

      writer.WriteStartElement("LoadBalancerIdentifier");
      writer.WriteValue(LoadBalancerIdentifier.ToString());
      writer.WriteEndElement();

      writer.WriteStartElement("UseSingleSignOn");
      writer.WriteValue(UseSingleSignOn);
      writer.WriteEndElement();

      writer.WriteStartElement("Domain");
      writer.WriteValue(Domain);
      writer.WriteEndElement();

      writer.WriteStartElement("Username");
      writer.WriteValue(UserName);
      writer.WriteEndElement();

      writer.WriteStartElement("Password");
      writer.WriteValue(Convert.ToBase64String(Password));
      writer.WriteEndElement();

      writer.WriteStartElement("ConfigUserName");
      writer.WriteValue(ConfigUserName);
      writer.WriteEndElement();

      writer.WriteStartElement("ConfigUserPassword");
      writer.WriteValue(Convert.ToBase64String(ConfigUserPassword));
      writer.WriteEndElement();

      writer.WriteEndElement();
    }

    /// <summary>
    /// Expects the reader on the opening ClusterNode element. The first pass reads past it, and the
    /// loop stops on the next node named ClusterNode, normally the closing tag, leaving the reader
    /// there.
    /// </summary>
    public void Load(ref XmlReader reader)
    {
      int readVersionNumber = 0;
      bool exit = false;
      bool advance = true;

      // advance says whether the next pass must call Read. ReadElementContentAs... already leaves
      // the reader on the following node, so after a match that node is inspected directly; only
      // unmatched nodes such as whitespace are stepped over. Trace: on <ClusterNode>, Read reaches
      // <Version>, reading 1 lands on <Servername>, which matches without another Read.
      while (!exit && (!advance || reader.Read()))
      {
        advance = false;
        switch (reader.Name)
        {
          case "Version":
            readVersionNumber = reader.ReadElementContentAsInt();
            break;

          case "Servername":
            ServerName = reader.ReadElementContentAsString();
            break;

          case "InstanceName":
            InstanceName = reader.ReadElementContentAsString();
            break;

          case "Port":
            Port = reader.ReadElementContentAsInt();
            break;

          case "NodeIdentifier":
            string readNodeIdentifier = reader.ReadElementContentAsString();
            // new Guid(string) throws FormatException on text that is not a Guid, ending the load
            // with the earlier fields already set.
            NodeIdentifier = new Guid(readNodeIdentifier);
            break;

          case "MaserIdentifier":
            string readMaserIdentifier = reader.ReadElementContentAsString();
            MasterIdentifier = new Guid(readMaserIdentifier);
            break;

          case "LoadBalancerIdentifier":
            string readLoadBalancerIdentifier = reader.ReadElementContentAsString();
            LoadBalancerIdentifier = new Guid(readLoadBalancerIdentifier);
            break;

          case "UseSingleSignOn":
            UseSingleSignOn = reader.ReadElementContentAsBoolean();
            break;

          case "Domain":
            Domain = reader.ReadElementContentAsString();
            break;

          case "Username":
            UserName = reader.ReadElementContentAsString();
            break;

          case "Password":
            string encPwd = reader.ReadElementContentAsString();
            Password = Convert.FromBase64String(encPwd);
            break;

          case "ConfigUserName":
            ConfigUserName = reader.ReadElementContentAsString();
            break;

          case "ConfigUserPassword":
            string configPwd = reader.ReadElementContentAsString();
            ConfigUserPassword = Convert.FromBase64String(configPwd);
            break;

          case "ClusterNode":
            exit = true;
            break;

          default:
            advance = true;
            break;
        }
      }
    }
  }
}
