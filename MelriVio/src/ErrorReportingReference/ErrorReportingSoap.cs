#pragma warning disable 1591

namespace MelriVio.ErrorReportingReference {
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(Namespace="http://errorreporting.example/", ConfigurationName="ErrorReportingReference.ErrorReportingSoap")]
    public interface ErrorReportingSoap {
        
        [System.ServiceModel.OperationContractAttribute(Action="http://errorreporting.example/SubmitReport", ReplyAction="*")]
        void SubmitReport(string report);
    }
}

#pragma warning restore 1591
