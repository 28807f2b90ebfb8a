namespace Galtarix.Reporting.Integration.CallTrackerServiceReference {
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(ConfigurationName="CallTrackerServiceReference.ICallTrackerService")]
    public interface ICallTrackerService {
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ICallTrackerService/Log", ReplyAction="http://tempuri.org/ICallTrackerService/LogResponse")]
        void Log(string callerId, string className, string methodName, byte[] serializedParamNames, byte[] serializedValues);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ICallTrackerService/Log", ReplyAction="http://tempuri.org/ICallTrackerService/LogResponse")]
        System.Threading.Tasks.Task LogAsync(string callerId, string className, string methodName, byte[] serializedParamNames, byte[] serializedValues);
    }
}
