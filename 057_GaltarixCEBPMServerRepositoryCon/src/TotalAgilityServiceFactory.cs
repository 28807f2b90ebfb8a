/*
 * Creates client wrappers for each remote service, every one pointed at the configured service
 * location. For an https location, each method builds a BasicHttpBinding with transport security,
 * 59-minute timeouts and maximal message and reader limits, and passes it to the wrapper.
 * Otherwise the binding is null, and the wrapper's parameterless constructor is used; for the
 * project and client services, an instance is resolved from the IoC container instead. The
 * streamed project service uses a variant binding with MTOM encoding and streamed transfer.
 * SetServiceLocation is called on every returned service after it is built.
 */
using Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces;
using Galtarix.CEBPM.Server.Repository.Connector.ServiceWrappers;
using Galtarix.CEBPM.Server.Repository.Connector.Wcf;
using System;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.ServiceModel.Description;
using System.Xml;

namespace Galtarix.CEBPM.Server.Repository.Connector
{
  internal static class TotalAgilityServiceFactory
  {
    private const int TimeOutMinutes = 59;

    /// <summary>
    /// Same pattern as most methods here: pick a binding from the location's scheme, construct the
    /// wrapper, then set its location.
    /// </summary>
    public static ICaptureConfigurationService GetConfigurationService(
      TotalAgilityEndpointConfiguration endpointConfig)
    {
      Binding binding = GetBinding(endpointConfig);
      CaptureConfigurationService serviceWrapper = binding == null ? new CaptureConfigurationService() : new CaptureConfigurationService(binding);
      serviceWrapper.SetServiceLocation(endpointConfig.ServiceLocation);
      return serviceWrapper;
    }

    public static IProcessService GetProcessService(
      TotalAgilityEndpointConfiguration endpointConfig)
    {
      Binding binding = GetBinding(endpointConfig);
      ProcessService serviceWrapper = binding == null ? new ProcessService() : new ProcessService(binding);
      serviceWrapper.SetServiceLocation(endpointConfig.ServiceLocation);
      return serviceWrapper;
    }

    public static IBusinessRuleService GetBusinessRuleService(
      TotalAgilityEndpointConfiguration endpointConfig)
    {
      Binding binding = GetBinding(endpointConfig);
      BusinessRuleService serviceWrapper = binding == null ? new BusinessRuleService() : new BusinessRuleService(binding);
      serviceWrapper.SetServiceLocation(endpointConfig.ServiceLocation);
      return serviceWrapper;
    }

    public static ICategoryService GetCategoryService(
      TotalAgilityEndpointConfiguration endpointConfig)
    {
      Binding binding = GetBinding(endpointConfig);
      CategoryService serviceWrapper = binding == null ? new CategoryService() : new CategoryService(binding);
      serviceWrapper.SetServiceLocation(endpointConfig.ServiceLocation);
      return (ICategoryService) serviceWrapper;
    }

    public static ICaptureProjectService GetStreamedProjectService(
      TotalAgilityEndpointConfiguration endpointConfig)
    {
      // Uses the streaming binding, so project payloads are sent without being buffered in full.
      // Without https, the container supplies the instance instead.
      Binding bindingForStreaming = GetBindingForStreaming(endpointConfig);
      ICaptureProjectService captureProjectService;
      if (bindingForStreaming != null)
      {
        captureProjectService = new CaptureProjectService(bindingForStreaming);
      }
      else
      {
        // With a non-https location the container provides the service, and its location is still
        // set below.
        captureProjectService = IoC.Resolve<ICaptureProjectService>();
      }
      captureProjectService.SetServiceLocation(endpointConfig.ServiceLocation);
      return captureProjectService;
    }

    /// <summary>
    /// Same as GetStreamedProjectService but with the buffered default binding.
    /// </summary>
    public static ICaptureProjectService GetProjectService(
      TotalAgilityEndpointConfiguration endpointConfig)
    {
      Binding binding = GetBinding(endpointConfig);
      ICaptureProjectService captureProjectService;
      if (binding != null)
      {
        captureProjectService = new CaptureProjectService(binding);
      }
      else
      {
        captureProjectService = IoC.Resolve<ICaptureProjectService>();
      }
      captureProjectService.SetServiceLocation(endpointConfig.ServiceLocation);
      return captureProjectService;
    }

    public static IUserService GetUserService(
      TotalAgilityEndpointConfiguration endpointConfig)
    {
      Binding binding = GetBinding(endpointConfig);
      UserService serviceWrapper = binding == null ? new UserService() : new UserService(binding);
      serviceWrapper.SetServiceLocation(endpointConfig.ServiceLocation);
      return serviceWrapper;
    }

    public static IResourceService GetResourceService(
      TotalAgilityEndpointConfiguration endpointConfig)
    {
      Binding binding = GetBinding(endpointConfig);
      ResourceService serviceWrapper = binding == null ? new ResourceService() : new ResourceService(binding);
      serviceWrapper.SetServiceLocation(endpointConfig.ServiceLocation);
      return serviceWrapper;
    }

    public static ICaptureDocumentService GetDocumentService(
      TotalAgilityEndpointConfiguration endpointConfig)
    {
      Binding binding = GetBinding(endpointConfig);
      CaptureDocumentService serviceWrapper;
      if (binding == null)
      {
        serviceWrapper = new CaptureDocumentService();
      }
      else
      {
        // Only the https path attaches a WebRequestBehavior; the parameterless wrapper gets none
        // from this method.
        WebRequestBehavior webRequestBehavior = new WebRequestBehavior();
        serviceWrapper = new CaptureDocumentService(binding, webRequestBehavior);
      }
      serviceWrapper.SetServiceLocation(endpointConfig.ServiceLocation);
      return serviceWrapper;
    }

    public static IClientService GetClientService(
      TotalAgilityEndpointConfiguration endpointConfig)
    {
      Binding binding = GetBinding(endpointConfig);
      IClientService clientService;
      if (binding != null)
      {
        clientService = new ClientService(binding);
      }
      else
      {
        // As with the project service, a non-https location falls back to the container, and the
        // location is still applied afterwards.
        clientService = IoC.Resolve<IClientService>();
      }
      clientService.SetServiceLocation(endpointConfig.ServiceLocation);
      return clientService;
    }

    public static IServerService GetServerService(
      TotalAgilityEndpointConfiguration endpointConfig)
    {
      Binding binding = GetBinding(endpointConfig);
      ServerService serviceWrapper = binding == null ? new ServerService() : new ServerService(binding);
      serviceWrapper.SetServiceLocation(endpointConfig.ServiceLocation);
      return serviceWrapper;
    }

    public static IOcrService GetOcrService(
      TotalAgilityEndpointConfiguration endpointConfig)
    {
      Binding binding = GetBinding(endpointConfig);
      OcrService serviceWrapper = binding == null ? new OcrService() : new OcrService(binding);
      serviceWrapper.SetServiceLocation(endpointConfig.ServiceLocation);
      return serviceWrapper;
    }

    public static ILicenseServerService GetLicenseServerService(
      TotalAgilityEndpointConfiguration endpointConfig)
    {
      Binding binding = GetBinding(endpointConfig);
      LicenseServerService serviceWrapper = binding == null ? new LicenseServerService() : new LicenseServerService(binding);
      serviceWrapper.SetServiceLocation(endpointConfig.ServiceLocation);
      return serviceWrapper;
    }

    public static IAssetService GetAssetService(
      TotalAgilityEndpointConfiguration endpointConfig)
    {
      Binding binding = GetBinding(endpointConfig);
      AssetService serviceWrapper = binding == null ? new AssetService() : new AssetService(binding);
      serviceWrapper.SetServiceLocation(endpointConfig.ServiceLocation);
      return serviceWrapper;
    }

    public static ISourceControlService GetSourceControlService(
      TotalAgilityEndpointConfiguration endpointConfig)
    {
      Binding binding = GetBinding(endpointConfig);
      SourceControlService serviceWrapper = binding == null ? new SourceControlService() : new SourceControlService(binding);
      serviceWrapper.SetServiceLocation(endpointConfig.ServiceLocation);
      return serviceWrapper;
    }

    public static IAIService GetAIService(
      TotalAgilityEndpointConfiguration endpointConfig)
    {
      Binding binding = GetBinding(endpointConfig);
      AIService serviceWrapper = binding == null ? new AIService() : new AIService(binding);
      serviceWrapper.SetServiceLocation(endpointConfig.ServiceLocation);
      return serviceWrapper;
    }

    private static Binding GetBinding(
      TotalAgilityEndpointConfiguration endpointConfig)
    {
      // A null or empty location counts as non-https and yields a null binding.
      return TotalAgilityServiceFactory.IsHttpsUri(endpointConfig.ServiceLocation) ? GetWcfBindingForHttps(endpointConfig.EndpointType) : (Binding) null;
    }

    private static Binding GetBindingForStreaming(
      TotalAgilityEndpointConfiguration endpointConfig)
    {
      return TotalAgilityServiceFactory.IsHttpsUri(endpointConfig.ServiceLocation) ? GetWcfStreamingBindingForHttps() : (Binding) null;
    }

    private static bool IsHttpsUri(string uri)
    {
      if (string.IsNullOrEmpty(uri))
        return false;
      return new Uri(uri).Scheme == Uri.UriSchemeHttps;
    }

    private static Binding GetWcfBindingForHttps(
      TotalAgilityEndpointType installationType)
    {
      BasicHttpBinding defaultHttpBinding = CreateDefaultHttpBinding();
      // On-premise endpoints authenticate with the caller's Windows credentials over the
      // transport. Other endpoint types keep the binding default of no client credential.
      if (installationType == TotalAgilityEndpointType.OnPremise)
        defaultHttpBinding.Security.Transport.ClientCredentialType = HttpClientCredentialType.Windows;
      return (Binding) defaultHttpBinding;
    }

    private static Binding GetWcfStreamingBindingForHttps()
    {
      BasicHttpBinding defaultHttpBinding = CreateDefaultHttpBinding();
      defaultHttpBinding.MessageEncoding = WSMessageEncoding.Mtom;
      defaultHttpBinding.TransferMode = TransferMode.Streamed;
      // Raises the receive limit above the buffered binding's int.MaxValue. In streamed mode
      // MaxBufferSize, still int.MaxValue, applies only to the buffered message headers.
      defaultHttpBinding.MaxReceivedMessageSize = 10147483647L;
      return (Binding) defaultHttpBinding;
    }

    private static BasicHttpBinding CreateDefaultHttpBinding()
    {
      // Used for open, close, send and receive. Example: a transfer lasting two minutes would
      // exceed the one-minute default send timeout, but here it is cut off only after 59 minutes.
      TimeSpan timeSpan = new TimeSpan(0, 59, 0);
      BasicHttpBinding defaultHttpBinding = new BasicHttpBinding(BasicHttpSecurityMode.Transport);
      // Lets the channel keep cookies the server sets and send them back on later calls through
      // the same channel.
      defaultHttpBinding.AllowCookies = true;
      defaultHttpBinding.OpenTimeout = timeSpan;
      defaultHttpBinding.CloseTimeout = timeSpan;
      defaultHttpBinding.SendTimeout = timeSpan;
      defaultHttpBinding.ReceiveTimeout = timeSpan;
      // Buffered transfer requires MaxBufferSize to equal MaxReceivedMessageSize, so both are
      // int.MaxValue here.
      defaultHttpBinding.MaxBufferSize = int.MaxValue;
      defaultHttpBinding.MaxReceivedMessageSize = 2147483647L;
      defaultHttpBinding.MaxBufferPoolSize = 2147483647L;
      defaultHttpBinding.ReaderQuotas = CreateDefaultReaderQuotas();
      return defaultHttpBinding;
    }

    /// <summary>
    /// Raises every XML reader quota to int.MaxValue, so deeply nested or large payloads are not
    /// rejected during deserialization.
    /// </summary>
    private static XmlDictionaryReaderQuotas CreateDefaultReaderQuotas() => new XmlDictionaryReaderQuotas()
    {
      MaxDepth = int.MaxValue,
      MaxStringContentLength = int.MaxValue,
      MaxArrayLength = int.MaxValue,
      MaxBytesPerRead = int.MaxValue,
      MaxNameTableCharCount = int.MaxValue
    };
  }
}
