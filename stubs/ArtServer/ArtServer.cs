// Stand-in for the outside services the 002 cover-art libraries call: the product-search REST
// service (ItemSearch, API 2007-07-16, used by Amazon.ECS.Query.AmazonECSQuery), the SOAP
// keyword-search service (KeywordSearchRequest, used by ArtDownloader.com.amazon.soap.AmazonSearchService)
// and the image hosts their answers point at. It searches catalog.xml and serves images/.
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.IO;
using System.Linq;
using System.Net;
using System.Security;
using System.Security.Cryptography;
using System.Text;
using System.Threading;
using System.Xml;

namespace ArtServer
{
	public class Server
	{
		const string EcsNamespace = "http://webservices.amazon.com/AWSECommerceService/2007-07-16";
		const string SoapNamespace = "http://soap.amazon.com";

		readonly HttpListener listener = new HttpListener();
		readonly XmlDocument catalog = new XmlDocument();
		readonly string folder;
		public TextWriter Log;

		/// <summary>Serves catalog.xml and images/ of <paramref name="folder"/> on http://127.0.0.1:port/.</summary>
		public Server(string folder, int port)
		{
			this.folder = folder;
			catalog.Load(Path.Combine(folder, "catalog.xml"));
			listener.Prefixes.Add("http://127.0.0.1:" + port + "/");
		}

		public static void Main(string[] args)
		{
			Server server = new Server(AppDomain.CurrentDomain.BaseDirectory, args.Length > 0 ? int.Parse(args[0]) : 8642);
			server.Log = Console.Out;
			server.Start();
			Console.WriteLine(server.listener.Prefixes.First());
			Thread.Sleep(Timeout.Infinite);
		}

		public void Start()
		{
			listener.Start();
			new Thread(() => { while (true) Handle(listener.GetContext()); }) { IsBackground = true }.Start();
		}

		void Handle(HttpListenerContext context)
		{
			HttpListenerRequest request = context.Request;
			int status = 200;
			string type = "text/xml";
			byte[] body;
			try
			{
				string path = request.Url.AbsolutePath;
				string image = Path.Combine(folder, "images", Path.GetFileName(path));
				if (path == "/onca/xml" && request.HttpMethod == "GET")
					body = Rest(request, ref status);
				else if (path == "/onca/soap3" && request.HttpMethod == "POST")
					body = Soap(request, ref status);
				else if (path.StartsWith("/images/") && File.Exists(image))
				{
					body = File.ReadAllBytes(image);
					type = "image/png";
				}
				else
				{
					status = 404;
					type = "text/plain";
					body = Encoding.UTF8.GetBytes("Not found");
				}
			}
			catch (Exception e)
			{
				status = 500;
				type = "text/plain";
				body = Encoding.UTF8.GetBytes(e.Message);
			}
			if (Log != null) Log.WriteLine("{0} {1} -> {2}", request.HttpMethod, request.Url.PathAndQuery, status);
			context.Response.StatusCode = status;
			context.Response.ContentType = type;
			// Mono's client needs the length of every reply.
			context.Response.ContentLength64 = body.Length;
			context.Response.OutputStream.Write(body, 0, body.Length);
			context.Response.Close();
		}

		/// <summary>The products whose attribute (Mode or SearchIndex) has this value, in catalogue order.</summary>
		IEnumerable<XmlElement> Products(string attribute, string value)
		{
			return catalog.SelectNodes("/Catalog/Product").Cast<XmlElement>().Where(p => string.Equals(p.GetAttribute(attribute), value, StringComparison.OrdinalIgnoreCase));
		}

		static bool Has(string text, string part)
		{
			return string.IsNullOrEmpty(part) || text.IndexOf(part, StringComparison.OrdinalIgnoreCase) >= 0;
		}

		string ImageUrl(HttpListenerRequest request, XmlElement product, string size)
		{
			return "http://" + request.UserHostName + "/images/" + product.GetAttribute("Asin") + "-" + size + ".png";
		}

		// REST: GET /onca/xml?Service=AWSECommerceService&Operation=ItemSearch&...&Signature=...
		byte[] Rest(HttpListenerRequest request, ref int status)
		{
			NameValueCollection query = request.QueryString;
			string operation = query["Operation"];
			// Timestamp only has to be non-empty here, and its value is never checked against the
			// clock. The real service refuses requests whose Timestamp is too old.
			foreach (string name in new[] {"Service", "Operation", "AWSAccessKeyId", "Timestamp", "Signature"})
				if (string.IsNullOrEmpty(query[name]))
					return RestError(operation, "MissingParameter", "The request must contain the parameter " + name + ".", 400, ref status);
			if (query["Service"] != "AWSECommerceService")
				return RestError(operation, "InvalidService", "The service " + query["Service"] + " is not known.", 400, ref status);

			XmlElement account = (XmlElement)catalog.SelectSingleNode("/Catalog/Account[@AWSAccessKeyId='" + query["AWSAccessKeyId"].Replace("'", "") + "']");
			if (account == null)
				return RestError(operation, "InvalidClientTokenId", "The AWS Access Key Id you provided does not exist.", 403, ref status);
			string canonical = string.Join("&", query.AllKeys.Where(k => k != "Signature").OrderBy(k => k, StringComparer.Ordinal)
				.Select(k => Uri.EscapeDataString(k) + "=" + Uri.EscapeDataString(query[k])).ToArray());
			string signed = "GET\n" + request.UserHostName.ToLowerInvariant() + "\n" + request.Url.AbsolutePath + "\n" + canonical;
			HMACSHA256 hmac = new HMACSHA256(Encoding.UTF8.GetBytes(account.GetAttribute("SecretKey")));
			if (Convert.ToBase64String(hmac.ComputeHash(Encoding.UTF8.GetBytes(signed))) != query["Signature"])
				return RestError(operation, "SignatureDoesNotMatch", "The request signature does not match.", 403, ref status);
			// Any other Operation gets InvalidOperation in this stub. The real service also
			// answers ItemLookup and other operations.
			if (operation != "ItemSearch")
				return RestError(operation, "InvalidOperation", "This service answers ItemSearch only.", 400, ref status);

			// One request, or several numbered ItemSearch.1.Name, ItemSearch.2.Name, ...
			List<string> prefixes = new List<string>();
			for (int n = 1; query.AllKeys.Any(k => k.StartsWith("ItemSearch." + n + ".")); n++)
				prefixes.Add("ItemSearch." + n + ".");
			if (prefixes.Count == 0)
				prefixes.Add("");

			StringBuilder xml = new StringBuilder("<ItemSearchResponse xmlns=\"" + EcsNamespace + "\"><OperationRequest><RequestId>" + Guid.NewGuid() + "</RequestId><RequestProcessingTime>0.01</RequestProcessingTime></OperationRequest>");
			foreach (string prefix in prefixes)
			{
				string index = query[prefix + "SearchIndex"];
				if (string.IsNullOrEmpty(index))
					return RestError(operation, "MissingParameter", "The request must contain the parameter SearchIndex.", 400, ref status);
				string[] groups = (query[prefix + "ResponseGroup"] ?? "Small").Split(',');
				bool images = groups.Contains("Large") || groups.Contains("Medium") || groups.Contains("Images");
				List<XmlElement> found = Products("SearchIndex", index).Where(p => Has(p.GetAttribute("Artist"), query[prefix + "Artist"]) && Has(p.GetAttribute("Title"), query[prefix + "Title"])).ToList();
				// Every match goes into a single Items element here, with no ItemPage paging and
				// no TotalPages. The real ItemSearch returns at most ten items per page.
				xml.Append("<Items><Request><IsValid>True</IsValid></Request><TotalResults>" + found.Count + "</TotalResults>");
				foreach (XmlElement product in found)
				{
					xml.Append("<Item><ASIN>" + SecurityElement.Escape(product.GetAttribute("Asin")) + "</ASIN>");
					if (images)
						foreach (string size in new[] {"Small", "Medium", "Large"})
							xml.Append("<" + size + "Image><URL>" + SecurityElement.Escape(ImageUrl(request, product, size.Substring(0, 1))) + "</URL></" + size + "Image>");
					xml.Append("</Item>");
				}
				xml.Append("</Items>");
			}
			return Encoding.UTF8.GetBytes(xml.Append("</ItemSearchResponse>").ToString());
		}

		byte[] RestError(string operation, string code, string message, int httpStatus, ref int status)
		{
			status = httpStatus;
			return Encoding.UTF8.GetBytes("<" + operation + "ErrorResponse xmlns=\"" + EcsNamespace + "\"><Error><Code>" + code + "</Code><Message>" +
				SecurityElement.Escape(message) + "</Message></Error><RequestID>" + Guid.NewGuid() + "</RequestID></" + operation + "ErrorResponse>");
		}

		// SOAP (rpc/encoded): KeywordSearchRequest(KeywordRequest) : ProductInfo
		byte[] Soap(HttpListenerRequest request, ref int status)
		{
			XmlDocument envelope = new XmlDocument();
			envelope.Load(request.InputStream);
			XmlElement call = (XmlElement)envelope.GetElementsByTagName("KeywordSearchRequest", SoapNamespace)[0];
			XmlElement argument = call == null ? null : call.FirstChild as XmlElement;
			if (argument != null && argument.HasAttribute("href"))
				argument = envelope.SelectSingleNode("//*[@id='" + argument.GetAttribute("href").TrimStart('#').Replace("'", "") + "']") as XmlElement;
			if (argument == null)
				return SoapFault("The request holds no KeywordSearchRequest.", ref status);

			Func<string, string> field = name => { XmlNode node = argument.SelectSingleNode("*[local-name()='" + name + "']"); return node == null ? "" : node.InnerText; };
			string[] words = field("keyword").Split(new[] {' '}, StringSplitOptions.RemoveEmptyEntries);
			if (words.Length == 0)
				return SoapFault("There is no keyword to search for.", ref status);
			List<XmlElement> found = Products("Mode", field("mode")).Where(p => words.All(w => Has(p.GetAttribute("Title") + " " + p.GetAttribute("Artist") + " " + p.GetAttribute("Album"), w))).ToList();
			if (found.Count == 0)
				return SoapFault("There are no exact matches for the search.", ref status);

			StringBuilder xml = new StringBuilder("<soap:Envelope xmlns:soap=\"http://schemas.xmlsoap.org/soap/envelope/\" xmlns:soapenc=\"http://schemas.xmlsoap.org/soap/encoding/\" " +
				"xmlns:xsi=\"http://www.w3.org/2001/XMLSchema-instance\" xmlns:xsd=\"http://www.w3.org/2001/XMLSchema\" xmlns:ns=\"" + SoapNamespace + "\">" +
				"<soap:Body soap:encodingStyle=\"http://schemas.xmlsoap.org/soap/encoding/\"><ns:KeywordSearchRequestResponse><return xsi:type=\"ns:ProductInfo\">" +
				"<TotalResults xsi:type=\"xsd:string\">" + found.Count + "</TotalResults><Details xsi:type=\"soapenc:Array\" soapenc:arrayType=\"ns:Details[" + found.Count + "]\">");
			foreach (XmlElement product in found)
			{
				xml.Append("<Details xsi:type=\"ns:Details\">");
				foreach (string size in new[] {"Small", "Medium", "Large"})
					xml.Append("<ImageUrl" + size + " xsi:type=\"xsd:string\">" + SecurityElement.Escape(ImageUrl(request, product, size.Substring(0, 1))) + "</ImageUrl" + size + ">");
				xml.Append("</Details>");
			}
			return Encoding.UTF8.GetBytes(xml.Append("</Details></return></ns:KeywordSearchRequestResponse></soap:Body></soap:Envelope>").ToString());
		}

		byte[] SoapFault(string message, ref int status)
		{
			status = 500;
			return Encoding.UTF8.GetBytes("<soap:Envelope xmlns:soap=\"http://schemas.xmlsoap.org/soap/envelope/\"><soap:Body><soap:Fault><faultcode>soap:Server</faultcode><faultstring>" +
				SecurityElement.Escape(message) + "</faultstring></soap:Fault></soap:Body></soap:Envelope>");
		}
	}
}
