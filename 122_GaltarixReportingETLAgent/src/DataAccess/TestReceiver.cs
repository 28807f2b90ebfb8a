/*
 * Reads every XML file in one directory into a dictionary of integration DTOs, keyed by ID.
 * Receive picks the DTO type from the text each file starts with. It turns the text into an object
 * through Deserialize and gives the object an unused ID with getId. The filled dictionary is kept
 * in _rv and returned again on later calls, so only the first call touches the disk.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.IO;
using System.Xml;
using System.Xml.Serialization;

namespace Galtarix.Reporting.ETLAgent.DataAccess
{
    class TestReceiver
    {
        /// <summary>
        /// Result of the first Receive call; it stays null until then and is shared by every later
        /// call.
        /// </summary>
        private Dictionary<string, Object> _rv;
        private string _dataPath = string.Empty;

        public TestReceiver(string dataPath)
        {
            _dataPath = dataPath;
        }

        public IDictionary<string, object> Receive()
        {
            // Once filled, the same dictionary is returned without re-reading the directory, so
            // files added later are not seen.
            if (_rv != null)
                return _rv;

            _rv = new Dictionary<string, object>();
            // GetFiles lists only the top level of _dataPath. The list is taken once, so all 100
            // passes below read the same set of files.
            string[] files = Directory.GetFiles(_dataPath);
            
            // Each pass reads every file again and adds it under a fresh ID, so a directory
            // holding 3 matching files yields 300 entries.
            for (int i = 0; i < 100; i++)
            {
                foreach (string filePath in files)
                {
                    if (filePath.ToLower().EndsWith(".xml"))
                    {
                        string xmlData = File.ReadAllText(filePath);

                        // The type is chosen from the trimmed raw text, so a file that begins with
                        // anything else, such as an XML declaration, is read but never added.
                        if (xmlData.Trim().StartsWith("<bat_edi"))
                        {
                            Galtarix.Reporting.Integration.DTO.Interfaces.IBatchEdit b = (Galtarix.Reporting.Integration.DTO.Interfaces.IBatchEdit)
                                Deserialize(xmlData, typeof(Galtarix.Reporting.Integration.DTO.BatchEdit), "www.galtarix.com/reporting/integration");
                            // The ID is rewritten on the DTO itself before Add, because
                            // Dictionary.Add throws on a duplicate key and every pass after the
                            // first repeats the same IDs.
                            b.BatchEditId = getId(_rv, b.BatchEditId);
                            _rv.Add(b.BatchEditId, b);
                        }
                        else if (xmlData.Trim().StartsWith("<kc_bat_act"))
                        {
                            Galtarix.Reporting.Integration.DTO.Interfaces.IKcBatchAction a = (Galtarix.Reporting.Integration.DTO.Interfaces.IKcBatchAction)
                                Deserialize(xmlData, typeof(Galtarix.Reporting.Integration.DTO.KcBatchAction), "www.galtarix.com/reporting/integration");
                            a.KcBatchActionId = getId(_rv, a.KcBatchActionId);
                            _rv.Add(a.KcBatchActionId, a);
                        }
                        else if (xmlData.Trim().StartsWith("<adm_act"))
                        {
                            Galtarix.Reporting.Integration.DTO.Interfaces.IAdminAction a = (Galtarix.Reporting.Integration.DTO.Interfaces.IAdminAction)
                                Deserialize(xmlData, typeof(Galtarix.Reporting.Integration.DTO.AdminAction), "www.galtarix.com/reporting/integration");
                            a.AdminActionId = getId(_rv, a.AdminActionId);
                            _rv.Add(a.AdminActionId, a);
                        }
                    }
                }
                Console.WriteLine("Receiving ... " + i);
            }
            return _rv;
        }

        /// <summary>
        /// Returns p, or the first suffixed form of it not yet used as a key. For example, with "A"
        /// and "A_1" already present: "A" has no underscore, so it becomes "A_1"; that is taken, so
        /// it splits into "A" and "1" and becomes "A_2", which is returned. Only the part after the
        /// first underscore is read as the counter.
        /// </summary>
        private string getId(Dictionary<string, object> rv, string p)
        {
            string res = p;
            while (rv.ContainsKey(res))
            {
                if (res.IndexOf("_") > -1)
                {
                    string[] s = res.Split(new char[] { '_'});
                    if (s.Length > 1)
                    {
                        int i = int.Parse(s[1]);
                        i++;
                        res = s[0] + "_" + i;
                    }
                }
                else
                {
                    res = p + "_1";
                }
            }
            return res;
        }

        public void Confirm(Dictionary<string, bool> response)
        {

        }

        public void Reject(Dictionary<string, bool> response)
        {

        }

        /// <summary>
        /// Parses the whole XML string into an instance of type, whose root element must be in
        /// nameSpace; a mismatch makes XmlSerializer throw.
        /// </summary>
        public object Deserialize(string xmlData, Type type, string nameSpace)
        {
            object o;
            XmlSerializer ser = new XmlSerializer(type, nameSpace);
            byte[] buffer = System.Text.Encoding.UTF8.GetBytes(xmlData);
            MemoryStream stream = new MemoryStream(buffer);
            XmlTextReader reader = new XmlTextReader(new StreamReader(stream));
            // With no resolver set, the reader does not fetch external DTDs or entities that the
            // document refers to.
            reader.XmlResolver = null;

            o = ser.Deserialize(reader);
            stream.Close();
            return o;
        }

    }
}
