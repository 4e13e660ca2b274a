namespace Velvator.RevenuQuebec.Webservice.Annuaire {
    using System.Xml.Serialization;
    using System.Web.Services;
    using System.Diagnostics;
    using System.Web.Services.Protocols;
    using System;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Web.Services.WebServiceBindingAttribute(Name="BasicHttpBinding_IAnnuaireLogiciel", Namespace="http://services.revenuquebec.ca/S300/11111100/AnnuaireLogiciel/")]
    public class AnnuaireLogicielWse : Microsoft.Web.Services3.WebServicesClientProtocol {
        
        private ContexteSession contexteSessionValueField;
        
        public ContexteSession ContexteSessionValue {
            get {
                return this.contexteSessionValueField;
            }
            set {
                this.contexteSessionValueField = value;
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("ContexteSessionValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://services.revenuquebec.ca/S300/11111100/AnnuaireLogiciel/IAnnuaireLogiciel/O" +
            "btenirUrlsServices", RequestNamespace="http://services.revenuquebec.ca/S300/11111100/AnnuaireLogiciel/", ResponseNamespace="http://services.revenuquebec.ca/S300/11111100/AnnuaireLogiciel/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        public ObtenirUrlService_OUT[] ObtenirUrlsServices([System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)] ObtenirUrlService_IN[] Services) {
            object[] results = this.Invoke("ObtenirUrlsServices", new object[] {
                        Services});
            return ((ObtenirUrlService_OUT[])(results[0]));
        }
    }
    
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://services.revenuquebec.ca/S300/11111100/AnnuaireLogiciel/", IsNullable=false)]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://services.revenuquebec.ca/S300/11111100/AnnuaireLogiciel/")]
    public class ContexteSession : System.Web.Services.Protocols.SoapHeader {
        
        private string noTedField;
        
        private string noUsagerField;
        
        private string codeServiceField;
        
        private string noVersionServiceField;
        
        private string idPartenaireField;
        
        private string idLogicielField;
        
        private string noSerieLogicielField;
        
        public string NoTed {
            get {
                return this.noTedField;
            }
            set {
                this.noTedField = value;
            }
        }
        
        public string NoUsager {
            get {
                return this.noUsagerField;
            }
            set {
                this.noUsagerField = value;
            }
        }
        
        public string CodeService {
            get {
                return this.codeServiceField;
            }
            set {
                this.codeServiceField = value;
            }
        }
        
        public string NoVersionService {
            get {
                return this.noVersionServiceField;
            }
            set {
                this.noVersionServiceField = value;
            }
        }
        
        public string IdPartenaire {
            get {
                return this.idPartenaireField;
            }
            set {
                this.idPartenaireField = value;
            }
        }
        
        public string IdLogiciel {
            get {
                return this.idLogicielField;
            }
            set {
                this.idLogicielField = value;
            }
        }
        
        public string NoSerieLogiciel {
            get {
                return this.noSerieLogicielField;
            }
            set {
                this.noSerieLogicielField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://services.revenuquebec.ca/S300/11111100/AnnuaireLogiciel/")]
    public class ObtenirUrlService_IN {
        
        private string codeServiceField;
        
        public string CodeService {
            get {
                return this.codeServiceField;
            }
            set {
                this.codeServiceField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://services.revenuquebec.ca/S300/11111100/AnnuaireLogiciel/")]
    public class ObtenirUrlService_OUT {
        
        private string codeServiceField;
        
        private string urlServiceField;
        
        public string CodeService {
            get {
                return this.codeServiceField;
            }
            set {
                this.codeServiceField = value;
            }
        }
        
        public string UrlService {
            get {
                return this.urlServiceField;
            }
            set {
                this.urlServiceField = value;
            }
        }
    }
}
