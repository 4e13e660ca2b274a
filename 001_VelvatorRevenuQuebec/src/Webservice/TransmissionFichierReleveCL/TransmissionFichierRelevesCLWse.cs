namespace Velvator.RevenuQuebec.Webservice.TransmissionFichierReleveCL {
    using System.Xml.Serialization;
    using System.Web.Services;
    using System.Diagnostics;
    using System.Web.Services.Protocols;
    using System;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Web.Services.WebServiceBindingAttribute(Name="BasicHttpBinding_ITransmissionFichierReleveCL", Namespace="http://services.revenuquebec.ca/S302/11111100/TransmissionRelevesCL/")]
    public class TransmissionFichierRelevesCLWse : Microsoft.Web.Services3.WebServicesClientProtocol {
        
        private @string cleTransmissionField;
        
        public @string CleTransmission {
            get {
                return this.cleTransmissionField;
            }
            set {
                this.cleTransmissionField = value;
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("CleTransmission")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://services.revenuquebec.ca/S302/11111100/TransmissionRelevesCL/ITransmissionF" +
            "ichierReleveCL/TransmettreFichierReleveCL", RequestElementName="TransmissionFichier_IN", RequestNamespace="http://services.revenuquebec.ca/S302/11111100/TransmissionRelevesCL/", ResponseElementName="TransmissionFichier_OUT", ResponseNamespace="http://services.revenuquebec.ca/S302/11111100/TransmissionRelevesCL/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("CodeRetour", IsNullable=true)]
        public string TransmettreFichierReleveCL(
                    [System.Xml.Serialization.XmlElementAttribute(DataType="base64Binary")] byte[] Fichier, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)] out Reference Reference, 
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)] out Message[] Messages) {
            object[] results = this.Invoke("TransmettreFichierReleveCL", new object[] {
                        Fichier});
            Reference = ((Reference)(results[1]));
            Messages = ((Message[])(results[2]));
            return ((string)(results[0]));
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")]
    public delegate void TransmettreFichierReleveCLCompletedEventHandler(object sender, TransmettreFichierReleveCLCompletedEventArgs e);
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class TransmettreFichierReleveCLCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal TransmettreFichierReleveCLCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
    }
}
