/*
 * Client message inspector that adds fixed headers to each outgoing request and passes request
 * tokens along. A token found in a reply's RequestToken header is pushed onto a stack for the
 * endpoint's base address. The next request to that address pops one token and sends it back.
 */
using System;
using System.Collections.Generic;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.ServiceModel.Dispatcher;
using System.Xml.XPath;

namespace Galtarix.CEBPM.Server.Repository.Connector.Wcf
{
    public class WebRequestMessageInspector : IClientMessageInspector
    {
        /// <summary>
        /// Static, so every inspector shares it. Access is guarded by locking the dictionary
        /// itself. Each stack is last in, first out, so the most recently received token is used
        /// first.
        /// </summary>
        private static Dictionary<string, Stack<string>> _csrftokens = new Dictionary<string, Stack<string>>();
        private string _endpointAddress;

        public WebRequestMessageInspector(string endpointAddress)
        {
            _endpointAddress = endpointAddress;
        }
        public object BeforeSendRequest(ref Message request, IClientChannel channel)
        {
            if (request != null)
            {
                // Each request gets a ValidationContext header and the resource-based capture
                // header, whether or not a token is available.
                request.Headers.Add(MessageHeader.CreateHeader("ValidationContext", string.Empty, (short)3));
                request.Headers.Add(new CaptureContextDataHeader());
                lock (_csrftokens)
                {
                    // Pop removes the token, so each token is sent only once. If the stack is
                    // empty or the address is unknown, the request goes out without a token.
                    if (_csrftokens.ContainsKey(_endpointAddress) && _csrftokens[_endpointAddress].Count > 0)
                    {
                        request.Headers.Add(MessageHeader.CreateHeader("RequestToken", string.Empty, _csrftokens[_endpointAddress].Pop()));
                    }
                }
            }
            // No correlation state is needed, because AfterReceiveReply does not use it.
            return null;
        }

        public void AfterReceiveReply(ref Message reply, object correlationState)
        {
            // FindHeader returns -1 when there is no header with that name in the empty namespace.
            // Replies without a token, or with an empty one, leave the store unchanged.
            var headerIndex = reply.Headers.FindHeader("RequestToken", String.Empty);
            if (headerIndex > -1)
            {
                var tokenValue = reply.Headers.GetHeader<string>(headerIndex);
                if (!string.IsNullOrEmpty(tokenValue))
                {
                    AddToken(tokenValue);
                }
            }
        }

        private void AddToken(string tokenValue)
        {
            // A stack is created the first time a token arrives for this address, and later tokens
            // are pushed onto it.
            lock (_csrftokens)
            {
                if (_csrftokens.ContainsKey(_endpointAddress))
                {
                    _csrftokens[_endpointAddress].Push(tokenValue);
                }
                else
                {
                    var stack = new Stack<string>();
                    stack.Push(tokenValue);
                    _csrftokens.Add(_endpointAddress, stack);
                }
            }
        }
    }
}
