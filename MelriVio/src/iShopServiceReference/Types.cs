namespace MelriVio.iShopServiceReference {
    // The schema types the contract and its message contracts name; only the members those files show are kept.

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema")]
    public partial class VehicleType { }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema")]
    public partial class UserArea { }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema")]
    public partial class ResponseType { }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema")]
    public partial class InformationType { }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema")]
    public partial class PhoneType { }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema")]
    public partial class PhotoType { }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema")]
    public partial class Struct { }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema")]
    public partial class Array { }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.autozone.com/iShop/V3/AZCustom")]
    public partial class ComponentUserArea { }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema")]
    public partial class CodeNameType {
        [System.Xml.Serialization.XmlElementAttribute(Order=0)] public string Code { get; set; }
        [System.Xml.Serialization.XmlElementAttribute(Order=1)] public string Name { get; set; }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.aftermarket.org/iShop/V3/soap")]
    public partial class SetNavigationHierarchyRequestMessage {
        [System.Xml.Serialization.XmlElementAttribute(Order=0)] public VehicleType Vehicle { get; set; }
        [System.Xml.Serialization.XmlElementAttribute(Order=1)] public UserArea UserArea { get; set; }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.aftermarket.org/iShop/V3/soap")]
    public partial class SetNavigationHierarchyResponseMessage {
        [System.Xml.Serialization.XmlElementAttribute(Order=0)] public VehicleType Vehicle { get; set; }
        [System.Xml.Serialization.XmlElementAttribute(Order=1)] public ResponseType Response { get; set; }
        [System.Xml.Serialization.XmlElementAttribute(Order=2)] public UserArea UserArea { get; set; }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.aftermarket.org/iShop/V3/soap")]
    public partial class SearchRequestMessage {
        [System.Xml.Serialization.XmlElementAttribute(Order=0)] public VehicleType Vehicle { get; set; }
        [System.Xml.Serialization.XmlElementAttribute(Order=1)] public UserArea UserArea { get; set; }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.aftermarket.org/iShop/V3/soap")]
    public partial class SearchResponseMessage {
        [System.Xml.Serialization.XmlElementAttribute(Order=0)] public VehicleType Vehicle { get; set; }
        [System.Xml.Serialization.XmlElementAttribute(Order=1)] public ResponseType Response { get; set; }
        [System.Xml.Serialization.XmlElementAttribute(Order=2)] public UserArea UserArea { get; set; }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.aftermarket.org/iShop/V3/soap")]
    public partial class GetNavigationPathRequestMessage {
        [System.Xml.Serialization.XmlElementAttribute(Order=0)] public VehicleType Vehicle { get; set; }
        [System.Xml.Serialization.XmlElementAttribute(Order=1)] public UserArea UserArea { get; set; }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.aftermarket.org/iShop/V3/soap")]
    public partial class GetNavigationPathResponseMessage {
        [System.Xml.Serialization.XmlElementAttribute(Order=0)] public VehicleType Vehicle { get; set; }
        [System.Xml.Serialization.XmlElementAttribute(Order=1)] public ResponseType Response { get; set; }
        [System.Xml.Serialization.XmlElementAttribute(Order=2)] public UserArea UserArea { get; set; }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.aftermarket.org/iShop/V3/soap")]
    public partial class NavigateRequestMessage {
        [System.Xml.Serialization.XmlElementAttribute(Order=0)] public VehicleType Vehicle { get; set; }
        [System.Xml.Serialization.XmlElementAttribute(Order=1)] public UserArea UserArea { get; set; }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.aftermarket.org/iShop/V3/soap")]
    public partial class NavigateResponseMessage {
        [System.Xml.Serialization.XmlElementAttribute(Order=0)] public VehicleType Vehicle { get; set; }
        [System.Xml.Serialization.XmlElementAttribute(Order=1)] public ResponseType Response { get; set; }
        [System.Xml.Serialization.XmlElementAttribute(Order=2)] public UserArea UserArea { get; set; }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.aftermarket.org/iShop/V3/soap")]
    public partial class PopNavigationRequestMessage {
        [System.Xml.Serialization.XmlElementAttribute(Order=0)] public VehicleType Vehicle { get; set; }
        [System.Xml.Serialization.XmlElementAttribute(Order=1)] public UserArea UserArea { get; set; }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.aftermarket.org/iShop/V3/soap")]
    public partial class PopNavigationResponseMessage {
        [System.Xml.Serialization.XmlElementAttribute(Order=0)] public VehicleType Vehicle { get; set; }
        [System.Xml.Serialization.XmlElementAttribute(Order=1)] public ResponseType Response { get; set; }
        [System.Xml.Serialization.XmlElementAttribute(Order=2)] public UserArea UserArea { get; set; }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.aftermarket.org/iShop/V3/soap")]
    public partial class GetInformationTypesRequestMessage {
        [System.Xml.Serialization.XmlElementAttribute(Order=0)] public VehicleType Vehicle { get; set; }
        [System.Xml.Serialization.XmlElementAttribute(Order=1)] public UserArea UserArea { get; set; }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.aftermarket.org/iShop/V3/soap")]
    public partial class GetInformationTypesResponseMessage {
        [System.Xml.Serialization.XmlElementAttribute(Order=0)] public VehicleType Vehicle { get; set; }
        [System.Xml.Serialization.XmlElementAttribute(Order=1)] public ResponseType Response { get; set; }
        [System.Xml.Serialization.XmlElementAttribute(Order=2)] public UserArea UserArea { get; set; }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.aftermarket.org/iShop/V3/soap")]
    public partial class SetInformationTypesRequestMessage {
        [System.Xml.Serialization.XmlElementAttribute(Order=0)] public VehicleType Vehicle { get; set; }
        [System.Xml.Serialization.XmlElementAttribute(Order=1)] public UserArea UserArea { get; set; }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.aftermarket.org/iShop/V3/soap")]
    public partial class SetInformationTypesResponseMessage {
        [System.Xml.Serialization.XmlElementAttribute(Order=0)] public VehicleType Vehicle { get; set; }
        [System.Xml.Serialization.XmlElementAttribute(Order=1)] public ResponseType Response { get; set; }
        [System.Xml.Serialization.XmlElementAttribute(Order=2)] public UserArea UserArea { get; set; }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.aftermarket.org/iShop/V3/soap")]
    public partial class ClearInformationTypesRequestMessage {
        [System.Xml.Serialization.XmlElementAttribute(Order=0)] public VehicleType Vehicle { get; set; }
        [System.Xml.Serialization.XmlElementAttribute(Order=1)] public UserArea UserArea { get; set; }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.aftermarket.org/iShop/V3/soap")]
    public partial class ClearInformationTypesResponseMessage {
        [System.Xml.Serialization.XmlElementAttribute(Order=0)] public VehicleType Vehicle { get; set; }
        [System.Xml.Serialization.XmlElementAttribute(Order=1)] public ResponseType Response { get; set; }
        [System.Xml.Serialization.XmlElementAttribute(Order=2)] public UserArea UserArea { get; set; }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.aftermarket.org/iShop/V3/soap")]
    public partial class GetInformationHierarchyRequestMessage {
        [System.Xml.Serialization.XmlElementAttribute(Order=0)] public VehicleType Vehicle { get; set; }
        [System.Xml.Serialization.XmlElementAttribute(Order=1)] public UserArea UserArea { get; set; }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.aftermarket.org/iShop/V3/soap")]
    public partial class GetInformationHierarchyResponseMessage {
        [System.Xml.Serialization.XmlElementAttribute(Order=0)] public VehicleType Vehicle { get; set; }
        [System.Xml.Serialization.XmlElementAttribute(Order=1)] public ResponseType Response { get; set; }
        [System.Xml.Serialization.XmlElementAttribute(Order=2)] public UserArea UserArea { get; set; }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), System.ServiceModel.MessageContractAttribute(WrapperName="GetAdminRequest", WrapperNamespace="http://www.aftermarket.org/iShop/V3/soap", IsWrapped=true)]
    public partial class GetAdminRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=0)] public UserArea UserArea;
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), System.ServiceModel.MessageContractAttribute(WrapperName="GetAdminResponse", WrapperNamespace="http://www.aftermarket.org/iShop/V3/soap", IsWrapped=true)]
    public partial class GetAdminResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=0)] public ResponseType Response;
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=1)] public UserArea UserArea;
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), System.ServiceModel.MessageContractAttribute(WrapperName="OpenRequest", WrapperNamespace="http://www.aftermarket.org/iShop/V3/soap", IsWrapped=true)]
    public partial class OpenRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=0)] public UserArea UserArea;
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), System.ServiceModel.MessageContractAttribute(WrapperName="OpenResponse", WrapperNamespace="http://www.aftermarket.org/iShop/V3/soap", IsWrapped=true)]
    public partial class OpenResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=0)] public ResponseType Response;
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=1)] public UserArea UserArea;
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), System.ServiceModel.MessageContractAttribute(WrapperName="CloseRequest", WrapperNamespace="http://www.aftermarket.org/iShop/V3/soap", IsWrapped=true)]
    public partial class CloseRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=0)] public UserArea UserArea;
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), System.ServiceModel.MessageContractAttribute(WrapperName="CloseResponse", WrapperNamespace="http://www.aftermarket.org/iShop/V3/soap", IsWrapped=true)]
    public partial class CloseResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=0)] public ResponseType Response;
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=1)] public UserArea UserArea;
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), System.ServiceModel.MessageContractAttribute(WrapperName="LFConfigurationAddRequest", WrapperNamespace="http://www.aftermarket.org/iShop/V3/soap", IsWrapped=true)]
    public partial class LFConfigurationAddRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=0)] public UserArea UserArea;
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), System.ServiceModel.MessageContractAttribute(WrapperName="LFConfigurationAddResponse", WrapperNamespace="http://www.aftermarket.org/iShop/V3/soap", IsWrapped=true)]
    public partial class LFConfigurationAddResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=0)] public ResponseType Response;
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=1)] public UserArea UserArea;
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), System.ServiceModel.MessageContractAttribute(WrapperName="LFConfigurationDeleteRequest", WrapperNamespace="http://www.aftermarket.org/iShop/V3/soap", IsWrapped=true)]
    public partial class LFConfigurationDeleteRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=0)] public UserArea UserArea;
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), System.ServiceModel.MessageContractAttribute(WrapperName="LFConfigurationDeleteResponse", WrapperNamespace="http://www.aftermarket.org/iShop/V3/soap", IsWrapped=true)]
    public partial class LFConfigurationDeleteResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=0)] public ResponseType Response;
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=1)] public UserArea UserArea;
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), System.ServiceModel.MessageContractAttribute(WrapperName="LFConfigurationUpdateRequest", WrapperNamespace="http://www.aftermarket.org/iShop/V3/soap", IsWrapped=true)]
    public partial class LFConfigurationUpdateRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=0)] public UserArea UserArea;
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), System.ServiceModel.MessageContractAttribute(WrapperName="LFConfigurationUpdateResponse", WrapperNamespace="http://www.aftermarket.org/iShop/V3/soap", IsWrapped=true)]
    public partial class LFConfigurationUpdateResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=0)] public ResponseType Response;
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=1)] public UserArea UserArea;
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), System.ServiceModel.MessageContractAttribute(WrapperName="LFConfigurationRetrieveRequest", WrapperNamespace="http://www.aftermarket.org/iShop/V3/soap", IsWrapped=true)]
    public partial class LFConfigurationRetrieveRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=0)] public UserArea UserArea;
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), System.ServiceModel.MessageContractAttribute(WrapperName="LFConfigurationRetrieveResponse", WrapperNamespace="http://www.aftermarket.org/iShop/V3/soap", IsWrapped=true)]
    public partial class LFConfigurationRetrieveResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=0)] public ResponseType Response;
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=1)] public UserArea UserArea;
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), System.ServiceModel.MessageContractAttribute(WrapperName="LFConfigurationListRequest", WrapperNamespace="http://www.aftermarket.org/iShop/V3/soap", IsWrapped=true)]
    public partial class LFConfigurationListRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=0)] public UserArea UserArea;
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), System.ServiceModel.MessageContractAttribute(WrapperName="LFConfigurationListResponse", WrapperNamespace="http://www.aftermarket.org/iShop/V3/soap", IsWrapped=true)]
    public partial class LFConfigurationListResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=0)] public ResponseType Response;
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=1)] public UserArea UserArea;
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), System.ServiceModel.MessageContractAttribute(WrapperName="CatalogInformationRequest", WrapperNamespace="http://www.aftermarket.org/iShop/V3/soap", IsWrapped=true)]
    public partial class CatalogInformationRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=0)] public UserArea UserArea;
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), System.ServiceModel.MessageContractAttribute(WrapperName="CatalogInformationResponse", WrapperNamespace="http://www.aftermarket.org/iShop/V3/soap", IsWrapped=true)]
    public partial class CatalogInformationResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=0)] public ResponseType Response;
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=1)] public UserArea UserArea;
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), System.ServiceModel.MessageContractAttribute(WrapperName="ComponentInformationRequest", WrapperNamespace="http://www.aftermarket.org/iShop/V3/soap", IsWrapped=true)]
    public partial class ComponentInformationRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=0)] public UserArea UserArea;
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), System.ServiceModel.MessageContractAttribute(WrapperName="ComponentInformationResponse", WrapperNamespace="http://www.aftermarket.org/iShop/V3/soap", IsWrapped=true)]
    public partial class ComponentInformationResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=0)] public ResponseType Response;
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=1)] public UserArea UserArea;
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), System.ServiceModel.MessageContractAttribute(WrapperName="SetLineFilteringRequest", WrapperNamespace="http://www.aftermarket.org/iShop/V3/soap", IsWrapped=true)]
    public partial class SetLineFilteringRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=0)] public UserArea UserArea;
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), System.ServiceModel.MessageContractAttribute(WrapperName="SetLineFilteringResponse", WrapperNamespace="http://www.aftermarket.org/iShop/V3/soap", IsWrapped=true)]
    public partial class SetLineFilteringResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=0)] public ResponseType Response;
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=1)] public UserArea UserArea;
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), System.ServiceModel.MessageContractAttribute(WrapperName="SetLineFilteringConfigurationRequest", WrapperNamespace="http://www.aftermarket.org/iShop/V3/soap", IsWrapped=true)]
    public partial class SetLineFilteringConfigurationRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=0)] public UserArea UserArea;
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), System.ServiceModel.MessageContractAttribute(WrapperName="SetLineFilteringConfigurationResponse", WrapperNamespace="http://www.aftermarket.org/iShop/V3/soap", IsWrapped=true)]
    public partial class SetLineFilteringConfigurationResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=0)] public ResponseType Response;
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://www.aftermarket.org/iShop/V3/XMLSchema", Order=1)] public UserArea UserArea;
    }
}
