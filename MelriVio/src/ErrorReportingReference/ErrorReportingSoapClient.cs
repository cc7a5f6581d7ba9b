namespace MelriVio.ErrorReportingReference {
    /// <summary>
    /// Client of the error-reporting service; the parameterless form takes its endpoint from the
    /// application configuration.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerStepThroughAttribute()]
    public class ErrorReportingSoapClient : System.ServiceModel.ClientBase<ErrorReportingSoap>, ErrorReportingSoap {
        
        public ErrorReportingSoapClient() {
        }
        
        public ErrorReportingSoapClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }
        
        public void SubmitReport(string report) {
            base.Channel.SubmitReport(report);
        }
    }
}
