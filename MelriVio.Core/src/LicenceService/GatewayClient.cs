/*
 * WCF client proxy for the licence gateway. Each method forwards its arguments unchanged to the
 * same operation on the IGateway channel and returns the result, so service faults and
 * communication errors reach the caller. The parameterless constructor uses the endpoint from
 * application configuration. The other constructors choose a named endpoint, an address or a
 * binding. Core creates a new instance for each operation.
 */
namespace MelriVio.LicenceService {
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerStepThroughAttribute()]
    public class GatewayClient : System.ServiceModel.ClientBase<IGateway>, IGateway {
        
        public GatewayClient() {
        }
        
        public GatewayClient(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }
        
        public GatewayClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public GatewayClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public GatewayClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }

        public bool ValidateEmailAddress(string emailAddress, string validationCode) {
            return base.Channel.ValidateEmailAddress(emailAddress, validationCode);
        }

        /// <summary>
        /// Returns the signed licence XML that Core verifies before storing. Core passes a null
        /// editionKey when no licence has been built yet.
        /// </summary>
        public string GetLicence(string apiKey, string productKey, string editionKey) {
            return base.Channel.GetLicence(apiKey, productKey, editionKey);
        }

        public void ResendValidationCode(string emailAddress) {
            base.Channel.ResendValidationCode(emailAddress);
        }

        public bool ValidateApiKey(string apiKey) {
            return base.Channel.ValidateApiKey(apiKey);
        }
        
        public bool NewVersionAvailable(string productKey, string productVersion) {
            return base.Channel.NewVersionAvailable(productKey, productVersion);
        }

        /// <summary>
        /// Expects a password hash, not a password; Core passes the result of User.Hash. The
        /// returned string is the API key that Core saves on the schema row.
        /// </summary>
        public string Login(string emailAddress, string passwordHash) {
            return base.Channel.Login(emailAddress, passwordHash);
        }

        public void Create(string emailAddress, string passwordHash) {
            base.Channel.Create(emailAddress, passwordHash);
        }
    }
}
