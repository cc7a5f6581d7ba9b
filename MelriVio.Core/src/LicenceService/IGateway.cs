#pragma warning disable 1591

namespace MelriVio.LicenceService {
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(Namespace="http://licensing.example/licensing", ConfigurationName="LicenceService.IGateway")]
    public interface IGateway {
        
        [System.ServiceModel.OperationContractAttribute(Action="http://licensing.example/licensing/IGateway/Login", ReplyAction="http://licensing.example/licensing/IGateway/LoginResponse")]
        string Login(string emailAddress, string passwordHash);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://licensing.example/licensing/IGateway/Create", ReplyAction="http://licensing.example/licensing/IGateway/CreateResponse")]
        void Create(string emailAddress, string passwordHash);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://licensing.example/licensing/IGateway/ValidateEmailAddress", ReplyAction="http://licensing.example/licensing/IGateway/ValidateEmailAddressResponse")]
        bool ValidateEmailAddress(string emailAddress, string validationCode);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://licensing.example/licensing/IGateway/GetLicence", ReplyAction="http://licensing.example/licensing/IGateway/GetLicenceResponse")]
        string GetLicence(string apiKey, string productKey, string editionKey);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://licensing.example/licensing/IGateway/ResendValidationCode", ReplyAction="http://licensing.example/licensing/IGateway/ResendValidationCodeResponse")]
        void ResendValidationCode(string emailAddress);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://licensing.example/licensing/IGateway/ValidateApiKey", ReplyAction="http://licensing.example/licensing/IGateway/ValidateApiKeyResponse")]
        bool ValidateApiKey(string apiKey);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://licensing.example/licensing/IGateway/NewVersionAvailable", ReplyAction="http://licensing.example/licensing/IGateway/NewVersionAvailableResponse")]
        bool NewVersionAvailable(string productKey, string productVersion);
    }
}

#pragma warning restore 1591
