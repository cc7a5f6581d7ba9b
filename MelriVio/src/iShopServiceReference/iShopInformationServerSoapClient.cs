namespace MelriVio.iShopServiceReference {

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    public partial class iShopInformationServerSoapClient : System.ServiceModel.ClientBase<MelriVio.iShopServiceReference.iShopInformationServerSoap>, MelriVio.iShopServiceReference.iShopInformationServerSoap {
        
        public iShopInformationServerSoapClient() {
        }
        
        public iShopInformationServerSoapClient(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }
        
        public iShopInformationServerSoapClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public iShopInformationServerSoapClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public iShopInformationServerSoapClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }
        
        public MelriVio.iShopServiceReference.SetNavigationHierarchyResponse SetNavigationHierarchy(MelriVio.iShopServiceReference.SetNavigationHierarchyRequest request) {
            return base.Channel.SetNavigationHierarchy(request);
        }
        
        public MelriVio.iShopServiceReference.SearchResponse Search(MelriVio.iShopServiceReference.SearchRequest request) {
            return base.Channel.Search(request);
        }
        
        public MelriVio.iShopServiceReference.GetNavigationPathResponse GetNavigationPath(MelriVio.iShopServiceReference.GetNavigationPathRequest request) {
            return base.Channel.GetNavigationPath(request);
        }
        
        public MelriVio.iShopServiceReference.NavigateResponse Navigate(MelriVio.iShopServiceReference.NavigateRequest request) {
            return base.Channel.Navigate(request);
        }
        
        public MelriVio.iShopServiceReference.PopNavigationResponse PopNavigation(MelriVio.iShopServiceReference.PopNavigationRequest request) {
            return base.Channel.PopNavigation(request);
        }
        
        public MelriVio.iShopServiceReference.GetInformationTypesResponse GetInformationTypes(MelriVio.iShopServiceReference.GetInformationTypesRequest request) {
            return base.Channel.GetInformationTypes(request);
        }
        
        public MelriVio.iShopServiceReference.SetInformationTypesResponse SetInformationTypes(MelriVio.iShopServiceReference.SetInformationTypesRequest request) {
            return base.Channel.SetInformationTypes(request);
        }
        
        public MelriVio.iShopServiceReference.ClearInformationTypesResponse ClearInformationTypes(MelriVio.iShopServiceReference.ClearInformationTypesRequest request) {
            return base.Channel.ClearInformationTypes(request);
        }
        
        public MelriVio.iShopServiceReference.GetInformationHierarchyResponse GetInformationHierarchy(MelriVio.iShopServiceReference.GetInformationHierarchyRequest request) {
            return base.Channel.GetInformationHierarchy(request);
        }
        
        public MelriVio.iShopServiceReference.GetAdminResponse GetAdmin(MelriVio.iShopServiceReference.GetAdminRequest request) {
            return base.Channel.GetAdmin(request);
        }
        
        public MelriVio.iShopServiceReference.OpenResponse Open(MelriVio.iShopServiceReference.OpenRequest request) {
            return base.Channel.Open(request);
        }
        
        public MelriVio.iShopServiceReference.CloseResponse Close(MelriVio.iShopServiceReference.CloseRequest request) {
            return base.Channel.Close(request);
        }
        
        public MelriVio.iShopServiceReference.LFConfigurationAddResponse LFConfigurationAdd(MelriVio.iShopServiceReference.LFConfigurationAddRequest request) {
            return base.Channel.LFConfigurationAdd(request);
        }
        
        public MelriVio.iShopServiceReference.LFConfigurationDeleteResponse LFConfigurationDelete(MelriVio.iShopServiceReference.LFConfigurationDeleteRequest request) {
            return base.Channel.LFConfigurationDelete(request);
        }
        
        public MelriVio.iShopServiceReference.LFConfigurationUpdateResponse LFConfigurationUpdate(MelriVio.iShopServiceReference.LFConfigurationUpdateRequest request) {
            return base.Channel.LFConfigurationUpdate(request);
        }
        
        public MelriVio.iShopServiceReference.LFConfigurationRetrieveResponse LFConfigurationRetrieve(MelriVio.iShopServiceReference.LFConfigurationRetrieveRequest request) {
            return base.Channel.LFConfigurationRetrieve(request);
        }
        
        public MelriVio.iShopServiceReference.LFConfigurationListResponse LFConfigurationList(MelriVio.iShopServiceReference.LFConfigurationListRequest request) {
            return base.Channel.LFConfigurationList(request);
        }
        
        public MelriVio.iShopServiceReference.CatalogInformationResponse CatalogInformation(MelriVio.iShopServiceReference.CatalogInformationRequest request) {
            return base.Channel.CatalogInformation(request);
        }
        
        public MelriVio.iShopServiceReference.ComponentInformationResponse ComponentInformation(MelriVio.iShopServiceReference.ComponentInformationRequest request) {
            return base.Channel.ComponentInformation(request);
        }
        
        public MelriVio.iShopServiceReference.SetLineFilteringResponse SetLineFiltering(MelriVio.iShopServiceReference.SetLineFilteringRequest request) {
            return base.Channel.SetLineFiltering(request);
        }
        
        public MelriVio.iShopServiceReference.SetLineFilteringConfigurationResponse SetLineFilteringConfiguration(MelriVio.iShopServiceReference.SetLineFilteringConfigurationRequest request) {
            return base.Channel.SetLineFilteringConfiguration(request);
        }
    }
}
