using System;
using System.Security.Principal;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.ServiceModel.Description;

namespace Galtarix.QUANODOR.ClientInterface
{
    /// <summary>
    /// Helper functions for WCF connection with QUANODOR server
    /// </summary>
    public static class ConnectionHelper
    {
        /// <summary>
        /// Establish a WCF conection with QUANODOR server runing on the machine.
        /// </summary>
        /// <param name="Servername">Search server</param>
        /// <param name="InstanceName">Search instance</param>
        /// <param name="Port">Server Port</param>
        /// <returns>QUANODORQueryProxy</returns>
        public static QUANODORQueryProxy Connect(string Servername, string InstanceName, Int32 Port)
        {
            QUANODORQueryProxy proxy = null;
            try
            {
                proxy = CreateClientProxy(Servername, InstanceName, Port);
            }
            catch (FaultException e)
            {
                throw new Exception(e.Message, e);
            }

            return proxy;
        }

        private static QUANODORQueryProxy CreateClientProxy(string Servername, string InstanceName, Int32 Port)
        {
            try
            {
                if (Port == 0)
                    Port = 22000;

                if (String.IsNullOrEmpty(Servername))
                    Servername = Environment.MachineName;

                if (String.IsNullOrEmpty(InstanceName))
                    InstanceName = GlobalSettings.DefaultInstanceName;

                string baseAddress = String.Format("net.tcp://{0}:{1}/Galtarix/QUANODOR/", Servername, Port.ToString());

                NetTcpBinding binding = CreateSecureTcpBinding(); // First try to use Windows Authentication
                Uri uri = new Uri(baseAddress + "Client");
                EndpointIdentity identity = EndpointIdentity.CreateSpnIdentity("GaltarixSearchAndMatchingServer");
                EndpointAddress address = new EndpointAddress(uri, identity, new AddressHeader[0]);
                QUANODORQueryProxy proxy = new QUANODORQueryProxy(binding, address);
                AdjustFactorySettings(ref proxy);

                try
                {                    
                    proxy.Ping(); // the first call gets the exception if authentication fails
                }
                catch (ProtocolException)
                { // retry without security only if the server refuses the secure connection (it runs without security)
                    proxy.Abort();
                    proxy = null;
                    binding = CreateTcpBinding(); // No security
                    proxy = new QUANODORQueryProxy(binding, address);
                    AdjustFactorySettings(ref proxy);
                }

                // Try to establish a connection, otherwise return an exception
                try
                {
                    proxy.Ping();
                }
                catch (Exception e)
                {
                    proxy.Abort();
                    throw e;
                }

                // Adjust the max items for serialization
                AdjustFactorySettings(ref proxy);

                return proxy;

            }
            catch (UriFormatException)
            {
                string message = "The format of the server address or server port is wrong. Please verify the server address is valid, and the port number is between 1 and 65535.";
                throw new Exception(message);
            }
            catch (FaultException e)
            {
                throw new Exception(e.Message, e);
            }
        }

        /// <summary>
        /// Create a WCF binding for the search. Must be an identical replica of what is used to start up the server.
        /// </summary>
        /// <returns></returns>
        public static NetTcpBinding CreateTcpBinding()
        {
            NetTcpBinding binding = new NetTcpBinding(SecurityMode.None);
            binding.ReceiveTimeout = new System.TimeSpan(24, 00, 00);
            binding.OpenTimeout = new System.TimeSpan(0, 10, 00);
            binding.SendTimeout = new System.TimeSpan(24, 00, 00);
            binding.MaxReceivedMessageSize = System.Int32.MaxValue;

            return binding;
        }

        /// <summary>
        /// Create a secure WCF binding for the search. Must be an identical replica of what is used to start up the server.
        /// </summary>
        /// <returns></returns>
        public static NetTcpBinding CreateSecureTcpBinding()
        {
            NetTcpBinding binding = new NetTcpBinding(SecurityMode.Transport);
            binding.Security.Transport.ClientCredentialType = TcpClientCredentialType.Windows;
            binding.ReceiveTimeout = new System.TimeSpan(24, 00, 00);
            binding.OpenTimeout = new System.TimeSpan(0, 10, 00);
            binding.SendTimeout = new System.TimeSpan(24, 00, 00);
            binding.MaxReceivedMessageSize = System.Int32.MaxValue;

            return binding;
        }

        public static void AdjustFactorySettings(ref QUANODORQueryProxy proxy)
        {
            foreach (OperationDescription operation in proxy.Endpoint.Contract.Operations)
            {
                DataContractSerializerOperationBehavior dataContractBehavior =
                operation.Behaviors.Find<DataContractSerializerOperationBehavior>()
                as DataContractSerializerOperationBehavior;
                if (dataContractBehavior != null)
                {
                    dataContractBehavior.MaxItemsInObjectGraph = System.Int32.MaxValue;
                }
            }
        }
    }
}
