/*
 * Turns the AI provider configured on the server for extraction or classification into a JSON
 * string of a TtAIProvider. Each public method passes a fetch delegate to GetProviderJson, which
 * calls it, maps the result by the runtime type of its Settings to one of three provider shapes,
 * and serializes it. A provider with no settings, or with an unmatched settings type, yields the
 * literal "{ }". Any exception from fetching or mapping yields a serialized AiProxy entry carrying
 * the exception message instead of being thrown. The session id is captured at construction and
 * used for every call.
 */
using Agility.Sdk.Model.Integration.GenerativeAI;
using Galtarix.CEBPM.Server.Repository.Connector.Model;
using Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces;
using Galtarix.CEBPM.Server.Repository.Connector.Services;
using Galtarix.TransConf.Repository.Interface;
using Galtarix.TransConf.Repository.Interface.ServiceInterfaces;
using Newtonsoft.Json;
using System;
using System.Linq;
using Agility.Sdk.Model.Users;

namespace Galtarix.CEBPM.Server.Repository.Connector.Services
{
    internal class AIService : Galtarix.TransConf.Repository.Interface.ServiceInterfaces.IAIService
    {
        private readonly string _sessionId;
        private readonly ServiceInterfaces.IAIService _service;
        private readonly IServerService _serverService;

        /// <summary>
        /// Rejects a null session with SessionIdIsInvalid and builds both remote services from the
        /// endpoint configuration; the session id itself is taken as given.
        /// </summary>
        public AIService(Session projectBuilderSession, TotalAgilityEndpointConfiguration endpointConfig)
        {
            _ = projectBuilderSession ?? throw ErrorHandler.CreateRepositoryException(RepositoryError.SessionIdIsInvalid);
            _sessionId = projectBuilderSession.SessionId;
            _service = TotalAgilityServiceFactory.GetAIService(endpointConfig);
            _serverService = TotalAgilityServiceFactory.GetServerService(endpointConfig);
        }

        /// <summary>
        /// This constructor is for subclasses that supply the services directly; here a null or
        /// empty session id is rejected.
        /// </summary>
        protected AIService(string sessionId, ServiceInterfaces.IAIService iAiService, IServerService iServerService)
        {
            if (string.IsNullOrEmpty(sessionId))
            {
                throw ErrorHandler.CreateRepositoryException(RepositoryError.SessionIdIsInvalid);
            }
            _sessionId = sessionId;
            _service = iAiService;
            _serverService = iServerService;
        }

        public string GetAIProviderForExtractionJson()
        {
            // The two public methods differ only in the SDK call inside the delegate; mapping and
            // error handling are shared.
            return GetProviderJson(() => _service.GetAIProviderForExtraction(_sessionId));
        }

        public string GetAIProviderForClassificationJson()
        {
            return GetProviderJson(() => _service.GetAIProviderForClassification(_sessionId));
        }

        private string GetProviderJson(Func<AIProvider> getAiProviderFunc)
        {
            try
            {
                var aiProvider = getAiProviderFunc();
                var chatGpt = GetAiProvider(aiProvider);
                // Returns "{ }" rather than "null" when nothing maps, so the result is always a
                // JSON object.
                return chatGpt == null ? "{ }" : JsonConvert.SerializeObject(chatGpt);
            }
            catch(Exception e)
            {
                // Faults from the fetch or from the service-info call in CreateTungstenAiProvider,
                // and any mapping error, end up in the ErrorMessage of a fixed AiProxy entry.
                // Callers must check that field to notice a failure.
                return JsonConvert.SerializeObject(
                    new TtAIProvider
                    {
                        Provider = Provider.AiProxy, Id = "Tungsten64764AFA26104A1BAB01CED3D4F4C4B7",
                        Name = "Tungsten", ErrorMessage = e.Message
                    });
            }
        }

        private TtAIProvider GetAiProvider(AIProvider aiProvider)
        {
            if(aiProvider?.Settings is null)
            {
                return null;
            }


            // The runtime type of Settings picks the mapper; a settings type not listed here gives
            // null and so the "{ }" result.
            switch(aiProvider.Settings)
            {
                case ChatGPTOpenAIProviderSettings settings:
                    return CreateChatGptProvider(aiProvider, settings);
                case AzureOpenAIProviderSettings settings:
                    return CreateAzureOpenAiProvider(aiProvider, settings);
                case TungstenAIProviderSettings settings:
                    return CreateTungstenAiProvider(aiProvider, settings);
                default:
                    return null;
            }
        }

        /// <summary>
        /// The ChatGPT and Azure mappers differ only in the Provider value. Both copy key, URL,
        /// model and authentication type from the settings and the access token from the provider,
        /// and both set AsyncAiProxyCalls to false.
        /// </summary>
        private static TtAIProvider CreateChatGptProvider(AIProvider aiProvider, ChatGPTOpenAIProviderSettings settings)
        {
            return new TtAIProvider
            {
                Provider = Provider.ChatGpt,
                Id = aiProvider.Summary.Identity.Name,
                Name = aiProvider.Summary.DisplayName,
                ApiKey = settings.ApiKey,
                ApiUrl = settings.ApiUrl,
                Model = settings.Model,
                Temperature = GetTemperature(settings.Temperatures),
                AuthenticationType = settings.AuthenticationType,
                StandardModelAccessToken = aiProvider.StandardModelAccessToken,
                AsyncAiProxyCalls = false
            };
        }

        private static TtAIProvider CreateAzureOpenAiProvider(AIProvider aiProvider, AzureOpenAIProviderSettings settings)
        {
            return new TtAIProvider
            {
                Provider = Provider.AzureOpenAi,
                Id = aiProvider.Summary.Identity.Name,
                Name = aiProvider.Summary.DisplayName,
                ApiKey = settings.ApiKey,
                ApiUrl = settings.ApiUrl,
                Model = settings.Model,
                Temperature = GetTemperature(settings.Temperatures),
                AuthenticationType = settings.AuthenticationType,
                StandardModelAccessToken = aiProvider.StandardModelAccessToken,
                AsyncAiProxyCalls = false
            };
        }

        /// <summary>
        /// Unlike the other mappers, this one makes a remote call. Key, tenant and remaining token
        /// allocation come from the server's AI proxy service info, while only URL and temperature
        /// come from the settings.
        /// </summary>
        private TtAIProvider CreateTungstenAiProvider(AIProvider aiProvider, TungstenAIProviderSettings settings)
        {

            var serviceInfo = _serverService.GetAiProxyServiceInfo(_sessionId);
            return new TtAIProvider
            {
                Provider = Provider.AiProxy,
                Id = aiProvider.Summary.Identity.Name,
                Name = aiProvider.Summary.DisplayName,
                ApiKey = serviceInfo.APIKey,
                ApiUrl = settings.Url,
                Temperature = GetTemperature(settings.Temperatures),
                TenantId = serviceInfo.TenantCode,
                RemainingTokenAllocation = serviceInfo.RemainingTokensForExtraction,
                AsyncAiProxyCalls = aiProvider.AIProxyServiceUseAsyncCalls
            };
        }

        private static double GetTemperature(AITemperatureCollection temperatures)
        {
            // Only the first entry is used, and null or empty gives 0.0; for example, temperatures
            // 0.7 then 0.2 give 0.7.
            return temperatures == null
                || !temperatures.Any()
                ? 0.0
                : temperatures.First().Temperature;
        }
    }
}
