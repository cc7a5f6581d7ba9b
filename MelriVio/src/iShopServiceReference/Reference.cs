namespace MelriVio.iShopServiceReference {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class SetNavigationHierarchyRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="SetNavigationHierarchyRequest", Namespace="http://www.aftermarket.org/iShop/V3/soap", Order=0)]
        public MelriVio.iShopServiceReference.SetNavigationHierarchyRequestMessage SetNavigationHierarchyRequest1;
        
        public SetNavigationHierarchyRequest() {
        }
        
        public SetNavigationHierarchyRequest(MelriVio.iShopServiceReference.SetNavigationHierarchyRequestMessage SetNavigationHierarchyRequest1) {
            this.SetNavigationHierarchyRequest1 = SetNavigationHierarchyRequest1;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class SetNavigationHierarchyResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="SetNavigationHierarchyResponse", Namespace="http://www.aftermarket.org/iShop/V3/soap", Order=0)]
        public MelriVio.iShopServiceReference.SetNavigationHierarchyResponseMessage SetNavigationHierarchyResponse1;
        
        public SetNavigationHierarchyResponse() {
        }
        
        public SetNavigationHierarchyResponse(MelriVio.iShopServiceReference.SetNavigationHierarchyResponseMessage SetNavigationHierarchyResponse1) {
            this.SetNavigationHierarchyResponse1 = SetNavigationHierarchyResponse1;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class SearchRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="SearchRequest", Namespace="http://www.aftermarket.org/iShop/V3/soap", Order=0)]
        public MelriVio.iShopServiceReference.SearchRequestMessage SearchRequest1;
        
        public SearchRequest() {
        }
        
        public SearchRequest(MelriVio.iShopServiceReference.SearchRequestMessage SearchRequest1) {
            this.SearchRequest1 = SearchRequest1;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class SearchResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="SearchResponse", Namespace="http://www.aftermarket.org/iShop/V3/soap", Order=0)]
        public MelriVio.iShopServiceReference.SearchResponseMessage SearchResponse1;
        
        public SearchResponse() {
        }
        
        public SearchResponse(MelriVio.iShopServiceReference.SearchResponseMessage SearchResponse1) {
            this.SearchResponse1 = SearchResponse1;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class GetNavigationPathRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetNavigationPathRequest", Namespace="http://www.aftermarket.org/iShop/V3/soap", Order=0)]
        public MelriVio.iShopServiceReference.GetNavigationPathRequestMessage GetNavigationPathRequest1;
        
        public GetNavigationPathRequest() {
        }
        
        public GetNavigationPathRequest(MelriVio.iShopServiceReference.GetNavigationPathRequestMessage GetNavigationPathRequest1) {
            this.GetNavigationPathRequest1 = GetNavigationPathRequest1;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class GetNavigationPathResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetNavigationPathResponse", Namespace="http://www.aftermarket.org/iShop/V3/soap", Order=0)]
        public MelriVio.iShopServiceReference.GetNavigationPathResponseMessage GetNavigationPathResponse1;
        
        public GetNavigationPathResponse() {
        }
        
        public GetNavigationPathResponse(MelriVio.iShopServiceReference.GetNavigationPathResponseMessage GetNavigationPathResponse1) {
            this.GetNavigationPathResponse1 = GetNavigationPathResponse1;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class NavigateRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="NavigateRequest", Namespace="http://www.aftermarket.org/iShop/V3/soap", Order=0)]
        public MelriVio.iShopServiceReference.NavigateRequestMessage NavigateRequest1;
        
        public NavigateRequest() {
        }
        
        public NavigateRequest(MelriVio.iShopServiceReference.NavigateRequestMessage NavigateRequest1) {
            this.NavigateRequest1 = NavigateRequest1;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class NavigateResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="NavigateResponse", Namespace="http://www.aftermarket.org/iShop/V3/soap", Order=0)]
        public MelriVio.iShopServiceReference.NavigateResponseMessage NavigateResponse1;
        
        public NavigateResponse() {
        }
        
        public NavigateResponse(MelriVio.iShopServiceReference.NavigateResponseMessage NavigateResponse1) {
            this.NavigateResponse1 = NavigateResponse1;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class PopNavigationRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="PopNavigationRequest", Namespace="http://www.aftermarket.org/iShop/V3/soap", Order=0)]
        public MelriVio.iShopServiceReference.PopNavigationRequestMessage PopNavigationRequest1;
        
        public PopNavigationRequest() {
        }
        
        public PopNavigationRequest(MelriVio.iShopServiceReference.PopNavigationRequestMessage PopNavigationRequest1) {
            this.PopNavigationRequest1 = PopNavigationRequest1;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class PopNavigationResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="PopNavigationResponse", Namespace="http://www.aftermarket.org/iShop/V3/soap", Order=0)]
        public MelriVio.iShopServiceReference.PopNavigationResponseMessage PopNavigationResponse1;
        
        public PopNavigationResponse() {
        }
        
        public PopNavigationResponse(MelriVio.iShopServiceReference.PopNavigationResponseMessage PopNavigationResponse1) {
            this.PopNavigationResponse1 = PopNavigationResponse1;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class GetInformationTypesRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetInformationTypesRequest", Namespace="http://www.aftermarket.org/iShop/V3/soap", Order=0)]
        public MelriVio.iShopServiceReference.GetInformationTypesRequestMessage GetInformationTypesRequest1;
        
        public GetInformationTypesRequest() {
        }
        
        public GetInformationTypesRequest(MelriVio.iShopServiceReference.GetInformationTypesRequestMessage GetInformationTypesRequest1) {
            this.GetInformationTypesRequest1 = GetInformationTypesRequest1;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class GetInformationTypesResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetInformationTypesResponse", Namespace="http://www.aftermarket.org/iShop/V3/soap", Order=0)]
        public MelriVio.iShopServiceReference.GetInformationTypesResponseMessage GetInformationTypesResponse1;
        
        public GetInformationTypesResponse() {
        }
        
        public GetInformationTypesResponse(MelriVio.iShopServiceReference.GetInformationTypesResponseMessage GetInformationTypesResponse1) {
            this.GetInformationTypesResponse1 = GetInformationTypesResponse1;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class SetInformationTypesRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="SetInformationTypesRequest", Namespace="http://www.aftermarket.org/iShop/V3/soap", Order=0)]
        public MelriVio.iShopServiceReference.SetInformationTypesRequestMessage SetInformationTypesRequest1;
        
        public SetInformationTypesRequest() {
        }
        
        public SetInformationTypesRequest(MelriVio.iShopServiceReference.SetInformationTypesRequestMessage SetInformationTypesRequest1) {
            this.SetInformationTypesRequest1 = SetInformationTypesRequest1;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class SetInformationTypesResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="SetInformationTypesResponse", Namespace="http://www.aftermarket.org/iShop/V3/soap", Order=0)]
        public MelriVio.iShopServiceReference.SetInformationTypesResponseMessage SetInformationTypesResponse1;
        
        public SetInformationTypesResponse() {
        }
        
        public SetInformationTypesResponse(MelriVio.iShopServiceReference.SetInformationTypesResponseMessage SetInformationTypesResponse1) {
            this.SetInformationTypesResponse1 = SetInformationTypesResponse1;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.MessageContractAttribute(WrapperName="ClearInformationTypesRequest", WrapperNamespace="http://www.autozone.com/iShop/V3/soap", IsWrapped=true)]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class ClearInformationTypesRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=0)]
        public MelriVio.iShopServiceReference.VehicleType Vehicle;
        
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=1)]
        public MelriVio.iShopServiceReference.UserArea UserArea;
        
        public ClearInformationTypesRequest() {
        }
        
        public ClearInformationTypesRequest(MelriVio.iShopServiceReference.VehicleType Vehicle, MelriVio.iShopServiceReference.UserArea UserArea) {
            this.Vehicle = Vehicle;
            this.UserArea = UserArea;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.MessageContractAttribute(WrapperName="ClearInformationTypesResponse", WrapperNamespace="http://www.autozone.com/iShop/V3/soap", IsWrapped=true)]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class ClearInformationTypesResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=0)]
        public MelriVio.iShopServiceReference.VehicleType Vehicle;
        
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=1)]
        public MelriVio.iShopServiceReference.ResponseType Response;
        
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=2)]
        public MelriVio.iShopServiceReference.UserArea UserArea;
        
        public ClearInformationTypesResponse() {
        }
        
        public ClearInformationTypesResponse(MelriVio.iShopServiceReference.VehicleType Vehicle, MelriVio.iShopServiceReference.ResponseType Response, MelriVio.iShopServiceReference.UserArea UserArea) {
            this.Vehicle = Vehicle;
            this.Response = Response;
            this.UserArea = UserArea;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.MessageContractAttribute(WrapperName="GetInformationHierarchyRequest", WrapperNamespace="http://www.autozone.com/iShop/V3/soap", IsWrapped=true)]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class GetInformationHierarchyRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=0)]
        public MelriVio.iShopServiceReference.VehicleType Vehicle;
        
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=1)]
        public MelriVio.iShopServiceReference.UserArea UserArea;
        
        public GetInformationHierarchyRequest() {
        }
        
        public GetInformationHierarchyRequest(MelriVio.iShopServiceReference.VehicleType Vehicle, MelriVio.iShopServiceReference.UserArea UserArea) {
            this.Vehicle = Vehicle;
            this.UserArea = UserArea;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.MessageContractAttribute(WrapperName="GetInformationHierarchyResponse", WrapperNamespace="http://www.autozone.com/iShop/V3/soap", IsWrapped=true)]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class GetInformationHierarchyResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.autozone.com/iShop/V3/AZCustom", Order=0)]
        public MelriVio.iShopServiceReference.ComponentUserArea ComponentUserArea;
        
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=1)]
        public MelriVio.iShopServiceReference.VehicleType Vehicle;
        
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=2)]
        public MelriVio.iShopServiceReference.ResponseType Response;
        
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=3)]
        public MelriVio.iShopServiceReference.UserArea UserArea;
        
        public GetInformationHierarchyResponse() {
        }
        
        public GetInformationHierarchyResponse(MelriVio.iShopServiceReference.ComponentUserArea ComponentUserArea, MelriVio.iShopServiceReference.VehicleType Vehicle, MelriVio.iShopServiceReference.ResponseType Response, MelriVio.iShopServiceReference.UserArea UserArea) {
            this.ComponentUserArea = ComponentUserArea;
            this.Vehicle = Vehicle;
            this.Response = Response;
            this.UserArea = UserArea;
        }
    }
}
