using System.Configuration;
using System.Web.Services;
using System.Web.Services.Protocols;
using System.Xml.Serialization;

namespace ArtDownloader.com.amazon.soap
{
	/// <summary>
	/// Proxy of the SOAP keyword-search service (rpc/encoded). Its URL is the host program's
	/// appSettings value "ArtDownloader.com.amazon.soap.AmazonSearchService".
	/// </summary>
	[WebServiceBinding(Name="AmazonSearchBinding", Namespace="http://soap.amazon.com")]
	[SoapInclude(typeof(Details))]
	public class AmazonSearchService : SoapHttpClientProtocol
	{
		public AmazonSearchService()
		{
			Url = ConfigurationManager.AppSettings["ArtDownloader.com.amazon.soap.AmazonSearchService"];
		}

		[SoapRpcMethod("http://soap.amazon.com", RequestNamespace="http://soap.amazon.com", ResponseNamespace="http://soap.amazon.com")]
		[return: SoapElement("return")]
		public ProductInfo KeywordSearchRequest(KeywordRequest KeywordSearchRequest)
		{
			return (ProductInfo)Invoke("KeywordSearchRequest", new object[] {KeywordSearchRequest})[0];
		}
	}

	[SoapType(Namespace="http://soap.amazon.com")]
	public class KeywordRequest
	{
		public string keyword;
		public string mode;
		public string type;
		public string devtag;
	}

	[SoapType(Namespace="http://soap.amazon.com")]
	public class ProductInfo
	{
		public Details[] Details;
	}

	[SoapType(Namespace="http://soap.amazon.com")]
	public class Details
	{
		public string ImageUrlSmall;
		public string ImageUrlMedium;
		public string ImageUrlLarge;
	}
}
