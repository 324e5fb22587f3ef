#pragma warning disable 1591

namespace SmartPhoneMapPointCS.net.serviceobjects.ws2 {
    using System.Diagnostics;
    using System.Xml.Serialization;
    using System;
    using System.Web.Services.Protocols;
    using System.ComponentModel;
    using System.Web.Services;
    

    /// <remarks/>
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Web.Services.WebServiceBindingAttribute(Name="DOTSGeoPhoneSoap", Namespace="http://www.serviceobjects.com/")]
    public class DOTSGeoPhone : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        /// <remarks/>
        public DOTSGeoPhone() {
            // Each new instance targets this endpoint. Url is an ordinary settable property, so a
            // caller can point one instance elsewhere before calling, and every later call on that
            // instance uses the new address.
            this.Url = "http://ws2.serviceobjects.net/gp/GeoPhone.asmx";
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.serviceobjects.com/GetPhoneInfo", RequestNamespace="http://www.serviceobjects.com/", ResponseNamespace="http://www.serviceobjects.com/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public PhoneInfo GetPhoneInfo(string PhoneNumber, string LicenseKey) {
            // The array order must match the method signature, because the wrapped request writes
            // PhoneNumber and then LicenseKey as child elements. Swapping them would send the key
            // as the number. Transport errors and SOAP faults come back as exceptions from Invoke,
            // not in PhoneInfo.Error.
            object[] results = this.Invoke("GetPhoneInfo", new object[] {
                        PhoneNumber,
                        LicenseKey});
            // Invoke puts the return value at index 0. If the reply has no result element, this
            // slot is null, and the cast passes the null through instead of throwing.
            return ((PhoneInfo)(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginGetPhoneInfo(string PhoneNumber, string LicenseKey, System.AsyncCallback callback, object asyncState) {
            // Returns at once. The callback runs when the reply arrives, and asyncState comes back
            // on the IAsyncResult for the caller's own use.
            return this.BeginInvoke("GetPhoneInfo", new object[] {
                        PhoneNumber,
                        LicenseKey}, callback, asyncState);
        }
        
        /// <remarks/>
        public PhoneInfo EndGetPhoneInfo(System.IAsyncResult asyncResult) {
            // Takes the IAsyncResult from BeginGetPhoneInfo on this instance. It blocks until the
            // call finishes and rethrows any fault raised while the call ran.
            object[] results = this.EndInvoke(asyncResult);
            return ((PhoneInfo)(results[0]));
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.serviceobjects.com/GetExchangeInfo", RequestNamespace="http://www.serviceobjects.com/", ResponseNamespace="http://www.serviceobjects.com/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public PhoneInfo GetExchangeInfo(string PhoneNumber, string LicenseKey) {
            // Uses the same two-argument contract as GetPhoneInfo. Only the operation name
            // differs, and with it the SOAPAction and the wrapper element, so the result type and
            // the null rules are shared.
            object[] results = this.Invoke("GetExchangeInfo", new object[] {
                        PhoneNumber,
                        LicenseKey});
            // As in GetPhoneInfo, a reply without a result element gives null here.
            return ((PhoneInfo)(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginGetExchangeInfo(string PhoneNumber, string LicenseKey, System.AsyncCallback callback, object asyncState) {
            // A request started this way is completed with EndGetExchangeInfo, which blocks if the
            // reply has not arrived yet.
            return this.BeginInvoke("GetExchangeInfo", new object[] {
                        PhoneNumber,
                        LicenseKey}, callback, asyncState);
        }
        
        /// <remarks/>
        public PhoneInfo EndGetExchangeInfo(System.IAsyncResult asyncResult) {
            // Rethrows any SOAP fault or transport error from the call started in
            // BeginGetExchangeInfo.
            object[] results = this.EndInvoke(asyncResult);
            return ((PhoneInfo)(results[0]));
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.serviceobjects.com/GetContactInfo", RequestNamespace="http://www.serviceobjects.com/", ResponseNamespace="http://www.serviceobjects.com/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public PhoneInfo GetContactInfo(string PhoneNumber, string LicenseKey) {
            // Deserialization leaves null any part of PhoneInfo that the reply omits, such as
            // Providers or Contacts, so callers should test each array before indexing it.
            object[] results = this.Invoke("GetContactInfo", new object[] {
                        PhoneNumber,
                        LicenseKey});
            return ((PhoneInfo)(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginGetContactInfo(string PhoneNumber, string LicenseKey, System.AsyncCallback callback, object asyncState) {
            // The asynchronous counterpart of GetContactInfo. It sends the same ordered pair of
            // arguments.
            return this.BeginInvoke("GetContactInfo", new object[] {
                        PhoneNumber,
                        LicenseKey}, callback, asyncState);
        }
        
        /// <remarks/>
        public PhoneInfo EndGetContactInfo(System.IAsyncResult asyncResult) {
            // Blocks until the contact reply is in, then returns the same result array layout that
            // Invoke gives.
            object[] results = this.EndInvoke(asyncResult);
            // Follows the same index-0 rule as the synchronous form, so a missing result gives
            // null.
            return ((PhoneInfo)(results[0]));
        }
    }
    
    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.serviceobjects.com/")]
    public class PhoneInfo {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public Provider[] Providers;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public Contact[] Contacts;
        
        /// <remarks/>
        public Err Error;
    }
    
    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.serviceobjects.com/")]
    public class Provider {
        
        /// <remarks/>
        public string Name;
        
        /// <remarks/>
        public string URL;
        
        /// <remarks/>
        public string City;
        
        /// <remarks/>
        public string State;
    }
    
    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.serviceobjects.com/")]
    public class Err {
        
        /// <remarks/>
        public string Desc;
        
        /// <remarks/>
        public string Number;
        
        /// <remarks/>
        public string Location;
    }
    
    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.serviceobjects.com/")]
    public class Contact {
        
        /// <remarks/>
        public string Name;
        
        /// <remarks/>
        public string Address;
        
        /// <remarks/>
        public string City;
        
        /// <remarks/>
        public string State;
        
        /// <remarks/>
        public string Zip;
    }
}

#pragma warning restore 1591
