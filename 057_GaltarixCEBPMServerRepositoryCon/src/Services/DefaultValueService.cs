/*
 * Builds a map from field name to default value for a document type by reading the type's XML
 * definition from the capture configuration service. GetDefaultValues converts the identity,
 * fetches the XML and hands it to ParseDocumentTypeXml, which walks every CaptureField under
 * FieldGroup/Fields. For a choice field with a lookup, the lookup's default value fetched from the
 * server service takes precedence. Otherwise, or when that value is empty, the field's own
 * DefaultValue element is used. Some service faults and unsupported actions produce an empty map
 * instead of an exception.
 */
using Agility.Server.Common.ErrorHandling;
using Agility.Sdk.Model.Lookups;
using Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces;
using Galtarix.CEBPM.Server.Repository.Connector.Services;
using Galtarix.TransConf.Repository.Interface;
using Galtarix.TransConf.Repository.Interface.ServiceInterfaces;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.ServiceModel;
using System.Xml;
using System.Xml.Linq;
using System.Xml.XPath;
using Agility.Sdk.Model.Users;

namespace Galtarix.CEBPM.Server.Repository.Connector.Services
{
    internal class DefaultValueService : IDefaultValueService
    {
        private readonly ICaptureConfigurationService _configurationService;
        private readonly IServerService _serverService;
        private readonly string _sessionId;

        public DefaultValueService(Session projectBuilderSession, TotalAgilityEndpointConfiguration endpointConfig)
        {
            _ = projectBuilderSession ?? throw ErrorHandler.CreateRepositoryException(RepositoryError.SessionIdIsInvalid);
            _configurationService = TotalAgilityServiceFactory.GetConfigurationService(endpointConfig);
            _serverService = TotalAgilityServiceFactory.GetServerService(endpointConfig);
            _sessionId = projectBuilderSession.SessionId;
        }

        public IDictionary<string, string> GetDefaultValues(DocumentTypeIdentity documentTypeIdentity)
        {
            var xmlDefinition = string.Empty;

            var documentType = Capture.Converter.ConvertToTotalAgilityDocumentType(documentTypeIdentity);
            try
            {
                xmlDefinition = _configurationService.GetDocumentTypeAsXml(_sessionId, documentType);
            }
            catch(FaultException fex)
            {
                // Access denied maps to its own repository error, and a fault carrying the
                // Successful code yields an empty map. Any other fault is wrapped and rethrown.
                if(ErrorHandler.Compare(fex, ErrorCode.AccessDenied))
                {
                    throw ErrorHandler.CreateRepositoryException(RepositoryError.AccessDenied, fex);
                }

                if(ErrorHandler.Compare(fex, ErrorCode.Successful))
                {
                    return new Dictionary<string, string>();
                }

                throw ErrorHandler.CreateRepositoryException(RepositoryError.GetClassificationDatabasesFailed, fex);
            }
            catch(System.ServiceModel.ActionNotSupportedException)
            {
                // A server that does not support the action is treated as having no default
                // values.
                return new Dictionary<string, string>();
            }

            return ParseDocumentTypeXml(xmlDefinition);
        }

        private IDictionary<string, string> ParseDocumentTypeXml(string xmlDefinition)
        {
            using(var reader = XmlReader.Create(new StringReader(xmlDefinition)))
            {
                // MoveToContent skips the declaration, comments and whitespace so that
                // XDocument.Load starts at the root element.
                reader.MoveToContent();

                var document = XDocument.Load(reader);
                if(document.Element("DocumentType") == null)
                {
                    throw new ApplicationException(string.Format(CultureInfo.InvariantCulture, Resources.XmlElementWasNotFound, "DocumentType"));
                }

                var fieldDefaultValues = new Dictionary<string, string>();
                // The // axis matches FieldGroup at any depth, so fields in nested groups are
                // included.
                foreach(var xfield in document.XPathSelectElements("//FieldGroup/Fields/CaptureField"))
                {
                    var specifiedField = xfield.Attributes().FirstOrDefault(e => "type".Equals(e.Name.LocalName));
                    if(specifiedField == null)
                    {
                        throw new ApplicationException(
                            string.Format(CultureInfo.InvariantCulture, Resources.XmlElementWasNotFound, xfield.XPathToString("Attribute \"type\"")));
                    }

                    // A type attribute of TableField fixes the type as Table without reading
                    // FieldType. Otherwise FieldType is required, and an unknown value becomes
                    // Text.
                    var type = "TableField".Equals(specifiedField.Value) ? FieldType.Table : xfield.ParseFieldType();

                    if(!"TableField".Equals(specifiedField.Value) && type == FieldType.Table)
                    {
                        throw new ApplicationException(Resources.SimpleFieldShouldntHaveTypeTable);
                    }

                    // A field without Name throws, with the element's path in the message.
                    var fieldName = xfield.GetRequiredElement("Name");

                    string defaultValue = null;
                    if(type == FieldType.Choice)
                    {
                        var lookup = xfield.Element("Lookup");
                        // An empty <Lookup/> is skipped; a non-empty one is expected to hold an Id
                        // element.
                        if(lookup != null && !lookup.IsEmpty)
                        {
                            defaultValue = GetLookupDefaultValue(lookup.Element("Id").Value);
                        }
                    }

                    if(string.IsNullOrEmpty(defaultValue))
                    {
                        defaultValue = xfield.GetOptionalElement("DefaultValue");
                    }

                    if(!string.IsNullOrEmpty(defaultValue))
                    {
                        // Indexer assignment means a later field with the same name replaces an
                        // earlier one; fields that end with no default are left out.
                        fieldDefaultValues[fieldName] = defaultValue;
                    }
                }

                return fieldDefaultValues;
            }
        }

        /// <summary>
        /// Uses the same fault handling as GetDefaultValues. An unsupported action leaves lookup
        /// null, and both that and the empty string from a Successful fault make the caller fall
        /// back to the field's DefaultValue.
        /// </summary>
        private string GetLookupDefaultValue(string lookupId)
        {
            Lookup lookup = null;
            try
            {
                lookup = _serverService.GetLookup(new LookupIdentity { Id = lookupId });
            }
            catch(FaultException fex)
            {
                if(ErrorHandler.Compare(fex, ErrorCode.AccessDenied))
                {
                    throw ErrorHandler.CreateRepositoryException(RepositoryError.AccessDenied, fex);
                }

                if(ErrorHandler.Compare(fex, ErrorCode.Successful))
                {
                    return string.Empty;
                }

                throw ErrorHandler.CreateRepositoryException(RepositoryError.GetClassificationDatabasesFailed, fex);
            }
            catch(System.ServiceModel.ActionNotSupportedException)
            {
            }

            return lookup?.DefaultValue;
        }
    }
}
