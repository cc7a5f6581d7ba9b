namespace MelriVio.iShopServiceReference {

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(Namespace="http://www.aftermarket.org/iShop/V3/soap", ConfigurationName="iShopServiceReference.iShopInformationServerSoap")]
    public interface iShopInformationServerSoap {
        
        // CODEGEN: Generating message contract since the operation SetNavigationHierarchy is neither RPC nor document wrapped.
        [System.ServiceModel.OperationContractAttribute(Action="http://www.aftermarket.org/iShop/V3/soap/SetNavigationHierarchy", ReplyAction="*")]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Array))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(InformationType[]))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhoneType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhotoType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(CodeNameType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Struct))]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        SetNavigationHierarchyResponse SetNavigationHierarchy(SetNavigationHierarchyRequest request);
        
        // CODEGEN: Generating message contract since the operation Search is neither RPC nor document wrapped.
        [System.ServiceModel.OperationContractAttribute(Action="http://www.aftermarket.org/iShop/V3/soap/Search", ReplyAction="*")]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(CodeNameType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(InformationType[]))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhoneType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Array))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Struct))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhotoType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesRequestMessage))]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        SearchResponse Search(SearchRequest request);
        
        // CODEGEN: Generating message contract since the operation GetNavigationPath is neither RPC nor document wrapped.
        [System.ServiceModel.OperationContractAttribute(Action="http://www.aftermarket.org/iShop/V3/soap/GetNavigationPath", ReplyAction="*")]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhoneType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(CodeNameType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Struct))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhotoType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(InformationType[]))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Array))]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        GetNavigationPathResponse GetNavigationPath(GetNavigationPathRequest request);
        
        // CODEGEN: Generating message contract since the operation Navigate is neither RPC nor document wrapped.
        [System.ServiceModel.OperationContractAttribute(Action="http://www.aftermarket.org/iShop/V3/soap/Navigate", ReplyAction="*")]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(InformationType[]))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhoneType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(CodeNameType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Struct))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Array))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhotoType))]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        NavigateResponse Navigate(NavigateRequest request);
        
        // CODEGEN: Generating message contract since the operation PopNavigation is neither RPC nor document wrapped.
        [System.ServiceModel.OperationContractAttribute(Action="http://www.aftermarket.org/iShop/V3/soap/PopNavigation", ReplyAction="*")]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(InformationType[]))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Struct))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Array))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhotoType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(CodeNameType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhoneType))]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        PopNavigationResponse PopNavigation(PopNavigationRequest request);
        
        // CODEGEN: Generating message contract since the operation GetInformationTypes is neither RPC nor document wrapped.
        [System.ServiceModel.OperationContractAttribute(Action="http://www.aftermarket.org/iShop/V3/soap/GetInformationTypes", ReplyAction="*")]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(CodeNameType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(InformationType[]))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Array))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhotoType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhoneType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Struct))]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        GetInformationTypesResponse GetInformationTypes(GetInformationTypesRequest request);
        
        // CODEGEN: Generating message contract since the operation SetInformationTypes is neither RPC nor document wrapped.
        [System.ServiceModel.OperationContractAttribute(Action="http://www.aftermarket.org/iShop/V3/soap/SetInformationTypes", ReplyAction="*")]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhotoType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(CodeNameType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(InformationType[]))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhoneType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Array))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Struct))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesRequestMessage))]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        SetInformationTypesResponse SetInformationTypes(SetInformationTypesRequest request);
        
        // CODEGEN: Generating message contract since the operation ClearInformationTypes is neither RPC nor document wrapped.
        [System.ServiceModel.OperationContractAttribute(Action="http://www.autozone.com/iShop/V3/soap/ClearInformationTypes", ReplyAction="*")]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhotoType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Struct))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(CodeNameType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhoneType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Array))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(InformationType[]))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyResponseMessage))]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        ClearInformationTypesResponse ClearInformationTypes(ClearInformationTypesRequest request);
        
        // CODEGEN: Generating message contract since the operation GetInformationHierarchy is neither RPC nor document wrapped.
        [System.ServiceModel.OperationContractAttribute(Action="http://www.autozone.com/iShop/V3/soap/GetInformationHierarchy", ReplyAction="*")]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(CodeNameType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Array))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhoneType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Struct))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(InformationType[]))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhotoType))]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        GetInformationHierarchyResponse GetInformationHierarchy(GetInformationHierarchyRequest request);
        
        // CODEGEN: Generating message contract since the operation GetAdmin is neither RPC nor document wrapped.
        [System.ServiceModel.OperationContractAttribute(Action="http://www.aftermarket.org/iShop/V3/soap/GetAdmin", ReplyAction="*")]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(CodeNameType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhoneType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhotoType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(InformationType[]))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Struct))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Array))]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        GetAdminResponse GetAdmin(GetAdminRequest request);
        
        // CODEGEN: Generating message contract since the operation Open is neither RPC nor document wrapped.
        [System.ServiceModel.OperationContractAttribute(Action="http://www.aftermarket.org/iShop/V3/soap/Open", ReplyAction="*")]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(InformationType[]))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Struct))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Array))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhotoType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(CodeNameType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhoneType))]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        OpenResponse Open(OpenRequest request);
        
        // CODEGEN: Generating message contract since the operation Close is neither RPC nor document wrapped.
        [System.ServiceModel.OperationContractAttribute(Action="http://www.aftermarket.org/iShop/V3/soap/Close", ReplyAction="*")]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(InformationType[]))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Struct))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Array))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(CodeNameType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhoneType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhotoType))]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        CloseResponse Close(CloseRequest request);
        
        // CODEGEN: Generating message contract since the operation LFConfigurationAdd is neither RPC nor document wrapped.
        [System.ServiceModel.OperationContractAttribute(Action="http://www.aftermarket.org/iShop/V3/soap/LFConfigurationAdd", ReplyAction="*")]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhotoType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Array))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(InformationType[]))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Struct))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhoneType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(CodeNameType))]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        LFConfigurationAddResponse LFConfigurationAdd(LFConfigurationAddRequest request);
        
        // CODEGEN: Generating message contract since the operation LFConfigurationDelete is neither RPC nor document wrapped.
        [System.ServiceModel.OperationContractAttribute(Action="http://www.aftermarket.org/iShop/V3/soap/LFConfigurationDelete", ReplyAction="*")]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Struct))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Array))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(CodeNameType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhoneType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(InformationType[]))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhotoType))]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        LFConfigurationDeleteResponse LFConfigurationDelete(LFConfigurationDeleteRequest request);
        
        // CODEGEN: Generating message contract since the operation LFConfigurationUpdate is neither RPC nor document wrapped.
        [System.ServiceModel.OperationContractAttribute(Action="http://www.aftermarket.org/iShop/V3/soap/LFConfigurationUpdate", ReplyAction="*")]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(InformationType[]))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Struct))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Array))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(CodeNameType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhoneType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhotoType))]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        LFConfigurationUpdateResponse LFConfigurationUpdate(LFConfigurationUpdateRequest request);
        
        // CODEGEN: Generating message contract since the operation LFConfigurationRetrieve is neither RPC nor document wrapped.
        [System.ServiceModel.OperationContractAttribute(Action="http://www.aftermarket.org/iShop/V3/soap/LFConfigurationRetrieve", ReplyAction="*")]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(InformationType[]))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Struct))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Array))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(CodeNameType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhoneType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhotoType))]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        LFConfigurationRetrieveResponse LFConfigurationRetrieve(LFConfigurationRetrieveRequest request);
        
        // CODEGEN: Generating message contract since the operation LFConfigurationList is neither RPC nor document wrapped.
        [System.ServiceModel.OperationContractAttribute(Action="http://www.aftermarket.org/iShop/V3/soap/LFConfigurationList", ReplyAction="*")]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhoneType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Struct))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Array))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(InformationType[]))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(CodeNameType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhotoType))]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        LFConfigurationListResponse LFConfigurationList(LFConfigurationListRequest request);
        
        // CODEGEN: Generating message contract since the operation CatalogInformation is neither RPC nor document wrapped.
        [System.ServiceModel.OperationContractAttribute(Action="http://www.aftermarket.org/iShop/V3/soap/CatalogInformation", ReplyAction="*")]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Struct))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Array))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(CodeNameType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhoneType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhotoType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(InformationType[]))]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        CatalogInformationResponse CatalogInformation(CatalogInformationRequest request);
        
        // CODEGEN: Generating message contract since the operation ComponentInformation is neither RPC nor document wrapped.
        [System.ServiceModel.OperationContractAttribute(Action="http://www.aftermarket.org/iShop/V3/soap/ComponentInformation", ReplyAction="*")]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Struct))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Array))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhotoType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhoneType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(CodeNameType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(InformationType[]))]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        ComponentInformationResponse ComponentInformation(ComponentInformationRequest request);
        
        // CODEGEN: Generating message contract since the operation SetLineFiltering is neither RPC nor document wrapped.
        [System.ServiceModel.OperationContractAttribute(Action="http://www.aftermarket.org/iShop/V3/soap/SetLineFiltering", ReplyAction="*")]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Array))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhotoType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Struct))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(CodeNameType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhoneType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(InformationType[]))]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        SetLineFilteringResponse SetLineFiltering(SetLineFilteringRequest request);
        
        // CODEGEN: Generating message contract since the operation SetLineFilteringConfiguration is neither RPC nor document wrapped.
        [System.ServiceModel.OperationContractAttribute(Action="http://www.aftermarket.org/iShop/V3/soap/SetLineFilteringConfiguration", ReplyAction="*")]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(ClearInformationTypesRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Struct))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(Array))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyResponseMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(GetInformationHierarchyRequestMessage))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(InformationType[]))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhotoType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(PhoneType))]
        [System.ServiceModel.ServiceKnownTypeAttribute(typeof(CodeNameType))]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        SetLineFilteringConfigurationResponse SetLineFilteringConfiguration(SetLineFilteringConfigurationRequest request);
    }
}
