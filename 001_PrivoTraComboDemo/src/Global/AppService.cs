/*
 * Acts as a SOAP client that sends Retrieve and Store calls for an Apps object to a web service
 * over HTTP, each offered as a blocking call and as a Begin/End pair for asynchronous use. The
 * constructor sets a default endpoint Url, which callers can change before calling. Every call
 * passes its arguments by method name to the base protocol's Invoke or BeginInvoke.
 */
using System.Diagnostics;
using System.Xml.Serialization;
using System;
using System.Web.Services.Protocols;
using System.ComponentModel;
using System.Web.Services;

namespace PrivoTra.ComboDemo.Global 
{
	[System.Diagnostics.DebuggerStepThroughAttribute()]
	[System.ComponentModel.DesignerCategoryAttribute("code")]
	[System.Web.Services.WebServiceBindingAttribute(Name="AppServiceSoap", Namespace="http://tempuri.org/")]
	public class AppService : System.Web.Services.Protocols.SoapHttpClientProtocol 
	{
		
		public AppService() 
		{
			this.Url = "http://localhost/go/appsdemo/AppService.asmx";
		}
		
		[System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Retrieve", RequestNamespace="http://tempuri.org/", ResponseNamespace="http://tempuri.org/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
		public Apps Retrieve(string name) {
			// Invoke returns the response values as an array, and the result is element 0 cast to
			// Apps.
			object[] results = this.Invoke("Retrieve", new object[] {name});
			return ((Apps)(results[0]));
		}
		
		public System.IAsyncResult BeginRetrieve(string name, System.AsyncCallback callback, object asyncState) {
			return this.BeginInvoke("Retrieve", new object[] {name}, callback, asyncState);
		}
		
		public Apps EndRetrieve(System.IAsyncResult asyncResult) {
			// EndInvoke takes the IAsyncResult from BeginRetrieve, waits for the response and
			// throws any error from the call.
			object[] results = this.EndInvoke(asyncResult);
			return ((Apps)(results[0]));
		}
		
		[System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Store", RequestNamespace="http://tempuri.org/", ResponseNamespace="http://tempuri.org/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
		public void Store(Apps newDS) {
			// Store returns nothing, so the response array is ignored.
			this.Invoke("Store", new object[] {newDS});
		}
		
		public System.IAsyncResult BeginStore(Apps newDS, System.AsyncCallback callback, object asyncState) {
			return this.BeginInvoke("Store", new object[] {newDS}, callback, asyncState);
		}
		
		/// <summary>
		/// Completes a BeginStore call and throws any error the request produced.
		/// </summary>
		public void EndStore(System.IAsyncResult asyncResult) {
			this.EndInvoke(asyncResult);
		}
	}
}
