/*
 * Produces a JSON array of OCR provider descriptions for the configured server.
 * GetAzureAiOcrProvidersJson lists the server's OCR providers, maps type 1 through
 * CreateOcrProvider and type 3 through CreateTungstenOcrProvider. It falls back to one built-in
 * entry when nothing matched or a method is missing. The system-volume path takes key, tenant and
 * remaining allocation from the AI proxy service info. When that call faults, the fault code and a
 * volume license check choose between an entry using OcrExpiredKey and one carrying only the error
 * message. The licensing service is supplied by the caller.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using Agility.Sdk.Model.Integration.OCR;
using Agility.Sdk.Model.Users;
using Galtarix.CEBPM.Server.Repository.Connector.Model;
using Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces;
using Galtarix.CEBPM.Server.Repository.Connector.Services;
using Galtarix.TransConf.Repository.Interface;
using Galtarix.TransConf.Repository.Interface.ServiceInterfaces;
using Newtonsoft.Json;

namespace Galtarix.CEBPM.Server.Repository.Connector.Services
{
    internal class OcrService : Galtarix.TransConf.Repository.Interface.ServiceInterfaces.IOcrService
    {
        private const int AzureOcrProviderType = 1;
        private const int TungstenOcrProviderType = 3;
        private const int AiProxyIntegrationErrorCode = -2147197646;
        private const int AiProxyWarningErrorCode = -2147197624;
        private const int TungstenOcrExtractionVolume = 114;
        private const string OcrExpiredKey = "00000000000000000000000000000000";

        private readonly string _sessionId;
        private readonly IServerService _serverService;
        private readonly ServiceInterfaces.IOcrService _ocrService;
        private readonly ILicensingService _licensingService;

        public OcrService(Session projectBuilderSession, TotalAgilityEndpointConfiguration endpointConfig, ILicensingService licensingService)
        {
            _ = projectBuilderSession ?? throw ErrorHandler.CreateRepositoryException(RepositoryError.SessionIdIsInvalid);
            _sessionId = projectBuilderSession.SessionId;
            _serverService = TotalAgilityServiceFactory.GetServerService(endpointConfig);
            _ocrService = TotalAgilityServiceFactory.GetOcrService(endpointConfig);
            _licensingService = licensingService;
        }

        public string GetAzureAiOcrProvidersJson()
        {
            var showTungstenOcrProvider = false;
            var result = new List<TtOcrProvider>();

            OCRProviderCollection ocrProviders = _ocrService.GetOCRProviders(_sessionId);

            // Only a MissingMethodException raised while mapping providers switches to the
            // fallback; other exceptions propagate.
            try
            {
                foreach (var ocrProvider in ocrProviders)
                {
                    // Providers of any other type are skipped.
                    if (ocrProvider.ProviderType == AzureOcrProviderType)
                    {
                        result.Add(CreateOcrProvider(ocrProvider));
                    }

                    if (ocrProvider.ProviderType == TungstenOcrProviderType)
                    {
                        result.Add(CreateTungstenOcrProvider(ocrProvider));
                    }
                }
            }
            catch(MissingMethodException)
            {
                showTungstenOcrProvider = true;
            }

            // The fallback clears anything already mapped, so the result is either the mapped list
            // or exactly one built-in entry.
            if(showTungstenOcrProvider || result.Count == 0)
            {
                result.Clear();
                // The built-in identity is fetched from the server like any other provider, so the
                // fallback still makes both remote calls.
                result.Add(CreateTungstenOcrProvider(CreateTungstenOcrProvider()));
            }

            var providersJson = JsonConvert.SerializeObject(result);

            return providersJson;
        }

        private TtOcrProvider CreateOcrProvider(OCRProvider provider)
        {
            var fullOcrP = _ocrService.GetOCRProviderForExtraction(_sessionId, provider.Identity);

            // An Azure provider set to use system volume is built by the system-volume mapper.
            // That mapper takes key, tenant and allocation from the AI proxy service info instead
            // of from the provider's settings.
            if(fullOcrP.ProviderType == AzureOcrProviderType && fullOcrP.Settings.UseSystemVolume)
            {
                return CreateTungstenOcrProvider(fullOcrP);
            }

            // Direct entries keep the provider's own endpoint, key, access token and model.
            var ttProvider = new TtOcrProvider
            {
                Id = fullOcrP.Identity.Name,
                Name = fullOcrP.DisplayName,
                ApiUrl = fullOcrP.Settings.Endpoint,
                AuthenticationType = fullOcrP.Settings.AuthenticationType,
                ApiKey = fullOcrP.Settings.APIKey,
                AccessToken = fullOcrP.AccessToken,
                ModelType = fullOcrP.Settings.Model,
                UseSystemVolume = false
            };

            return ttProvider;
        }

        private static OCRProvider CreateTungstenOcrProvider()
        {
            var tungstenOcrProvider = new OCRProvider
            {
                DisplayName = "Tungsten",
                Identity = new OCRProviderIdentity
                {
                    Name = "Tungsten452D39DCDD7B411ABAD4618D633C71F8"
                }
            };

            return tungstenOcrProvider;
        }

        private TtOcrProvider CreateTungstenOcrProvider(OCRProvider provider)
        {
            // The provider is fetched again by identity, so the Azure redirect above fetches it
            // twice.
            var fullOcrP = _ocrService.GetOCRProviderForExtraction(_sessionId, provider.Identity);
            Agility.Sdk.Model.AIProxyServices.AIProxyServiceInfo serviceInfo;

            try
            {
                serviceInfo = _serverService.GetAiProxyServiceInfo(_sessionId);
            }
            catch(System.ServiceModel.FaultException ex)
            {
                var displayExpiryWarning = false;
                // The fault code name is parsed as a number and truncated to int to compare with
                // the negative codes. A non-numeric name is treated as an unrecognised code.
                long.TryParse(ex.Code.Name, NumberStyles.Integer, CultureInfo.InvariantCulture, out var parsedCode);
                var errorCode = (int) parsedCode;
                // For example, a fault code name of "-2147197646" matches the integration code,
                // while a name that does not parse leaves 0 and matches neither.
                if(errorCode == AiProxyIntegrationErrorCode)
                {
                    // For the integration error, the warning entry is returned only if volume
                    // TungstenOcrExtractionVolume still reports units available; the check calls
                    // DecrementVolume with zero units.
                    if(_licensingService.CheckVolumeAvailability(TungstenOcrExtractionVolume).IsVolumeAvailable)
                    {
                        displayExpiryWarning = true;
                    }
                }
                else if(errorCode == AiProxyWarningErrorCode)
                {
                    displayExpiryWarning = true;
                }

                if(displayExpiryWarning)
                {
                    // Warning entry: the provider's endpoint and model, OcrExpiredKey as key, no
                    // tenant and zero allocation.
                    return new TtOcrProvider
                    {
                        Id = fullOcrP.Identity.Name,
                        Name = fullOcrP.DisplayName,
                        ApiUrl = fullOcrP.Settings.Endpoint,
                        ApiKey = OcrExpiredKey,
                        ModelType = fullOcrP.Settings.Model,
                        TenantId = string.Empty,
                        RemainingAllocation = 0,
                        UseSystemVolume = true
                    };
                }

                // Any other fault, or an integration error with no volume available, gives an
                // entry with only id, name, system volume and the fault message.
                return new TtOcrProvider
                {
                    Id = fullOcrP.Identity.Name,
                    Name = fullOcrP.DisplayName,
                    UseSystemVolume = true,
                    ErrorMessage = ex.Message
                };
            }

            // Normal case: endpoint and model come from the provider settings, and key, tenant and
            // remaining allocation come from the service info.
            return new TtOcrProvider
            {
                Id = fullOcrP.Identity.Name,
                Name = fullOcrP.DisplayName,
                ApiUrl = fullOcrP.Settings.Endpoint,
                ApiKey = serviceInfo.APIKey,
                ModelType = fullOcrP.Settings.Model,
                TenantId = serviceInfo.TenantCode,
                RemainingAllocation = serviceInfo.RemainingTokensForExtraction,
                UseSystemVolume = true
            };
        }
    }
}
