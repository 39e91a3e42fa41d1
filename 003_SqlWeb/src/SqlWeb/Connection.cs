using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Net;
using System.Net.Security;
using System.Net.Cache;
using System.Text;
using System.Security.Cryptography.X509Certificates;
using System.Xml;
using System.Data;
using System.Web;
using System.ComponentModel;

namespace SqlWeb
{
/// <summary>
/// General class that handles all the client side interfacing between 
/// a SqlWeb Client and SqlWeb Server.
/// </summary>
	[LicenseProvider(typeof(SqlWebLicenseProvider))]
	public class Connection
	{
	#region data
		private const int MIN_ROWS_FOR_DEMO = 10;
		private const int MAX_SERVER_VERSION = 10;
		private const int DEF_TIMEOUT = 30;
		private const int MSECS_IN_SECONDS = 1000;
		private const int DEF_PORT = 80;

		private string m_sHost;
		private string m_sProxy;
		private string m_sProxyUser;
		private string m_sProxyPassword;
		private string m_sServerPath;
		private string m_sDatabase;
		private string m_sUser;
		private string m_sServer;
		private string m_sSessionCookie;
		internal string LicenseKey;

		private int m_nPort;
		private int m_nProxyPort;
		private int m_nTimeout;
		private int m_nServerVersion;
		private ServerTypeEnum m_eServerType;
		private DatabaseKind m_eDbServerType;

		private bool m_bUseProxy;
		private bool m_bSSL;
		private License m_license = null;
		private string m_sSessionCookieTmp = null;
	#endregion

	/// <summary>
	/// Starts with the default timeout and an unset port. The key goes to the license provider;
	/// without a license that it accepts, the connection runs in demo mode.
	/// </summary>
	public Connection(string sLicenseKey)
	{
		LicenseKey = sLicenseKey;
		m_nPort = -1;
		m_nTimeout = DEF_TIMEOUT;
		try
		{
			m_license = LicenseManager.Validate(typeof(Connection), this);
		}
		catch {}
	}

	#region Public Properties
	/// <summary>
	/// Gets/Sets the host name to use, without the "http://" prefix
	/// </summary>
		public string Host { get { return m_sHost; } set { m_sHost = value; } }

	/// <summary>
	/// Gets/Sets the Proxy URL name/IP to use, without the "http://" prefix
	/// </summary>
		public string Proxy { get { return m_sProxy; } set { m_sProxy = value; } }

	/// <summary>
	/// Gets/Sets the proxy name
	/// </summary>
		public string ProxyUser { get { return m_sProxyUser; } set { m_sProxyUser = value; } }

	/// <summary>
	/// Gets/Sets the proxy's password
	/// </summary>
		public string ProxyPassword { get { return m_sProxyPassword; } set { m_sProxyPassword = value; } }

	/// <summary>
	/// Gets/Sets the server directory relative to the host main directory
	/// </summary>
		public string ServerPath { get { return m_sServerPath; } set { m_sServerPath = value;} }

	/// <summary>
	/// Gets/Sets the name of the database to connect to
	/// </summary>
		public string Database { get { return m_sDatabase; } set { m_sDatabase = value;} }

	/// <summary>
	/// Gets/Sets the database User identification
	/// </summary>
		public string User { get { return m_sUser; } set { m_sUser = value;} }

	/// <summary>
	/// Gets/Sets the database server description reported by the host
	/// </summary>
		public string Server { get { return m_sServer; } set { m_sServer = value;} }

	/// <summary>
	/// Gets/Sets the session cookie used to identify this session
	/// </summary>
		public string SessionCookie { get { return m_sSessionCookie; } set { m_sSessionCookie = value; } }

	/// <summary>
	/// Gets/Sets the port to connect to on the server (not the proxy)
	/// </summary>
		public int Port { get { return m_nPort; } set { m_nPort = value;} }

	/// <summary>
	/// Gets/Sets the proxy port to use
	/// </summary>
		public int ProxyPort { get { return m_nProxyPort; } set { m_nProxyPort = value; } }

	/// <summary>
    /// Gets/Sets how long (in seconds) to wait for both connecting and running a query
	/// </summary>
		public int Timeout { get { return m_nTimeout; } set { m_nTimeout = value; } }
	#endregion

	#region Helper Functions
	private bool IsUserLicensed()
	{
		return (m_license != null);
	}

	/// <summary>
	/// Any exception from the name lookup counts as no connection; nothing else is checked.
	/// </summary>
	private bool IsInternetAvailable()
	{
		bool bAvail = false;
		try
		{
			Dns.GetHostEntry("www.google.com");
			bAvail = true;
		}
		catch {}
		return bAvail;
	}

	/// <summary>
	/// Builds scheme://host:port/[path/]action plus .asp or .php from the server type; for example
	/// host "h", port 80, path "p", action "sql" on PHP without SSL gives "http://h:80/p/sql.php".
	/// </summary>
	private string CreateUrl(string sAction)
	{
		StringBuilder sb = new StringBuilder();
		sb.Append(m_bSSL ? "https://" : "http://");
		sb.Append(m_sHost);
		sb.Append(":");
		sb.Append(m_nPort);
		sb.Append("/");
		if (!string.IsNullOrEmpty(m_sServerPath))
		{
			sb.Append(m_sServerPath);
			sb.Append("/");
		}
		sb.Append(sAction);
		if (m_eServerType == ServerTypeEnum.ASP)
			sb.Append(".asp");
		else
			sb.Append(".php");
		return sb.ToString();
	}
	#endregion


	#region Connect/Disconnect/QuerySchema/Execute
	/// <summary>
	/// Sends a connect request to the host, and opens a database connection
	/// on that host.
	/// </summary>
	/// <param name="sHost">Host name to connect to</param>
	/// <param name="sServerPath">Server Path</param>
	/// <param name="sDsnOrHost">DSN name, or server name if sqlsvr</param>
	/// <param name="sDatabase">Database name</param>
	/// <param name="eServerType">Type of server</param>
	/// <param name="sDbUser">Username to log in</param>
	/// <param name="sDbPassword">Password to use</param>
	/// <param name="sHostUser"> User name if host authentication is required</param>
	/// <param name="sHostPassword">Password for this user</param>
	/// <param name="bSSL">Use HTTPS/SSL for communication</param>
	/// <param name="bUseProxy">True to use a proxy server, false for no proxy</param>
	/// <returns>The server's reply</returns>
	public Reply Connect(string sHost, string sServerPath,
		string sDsnOrHost, string sDatabase, ServerTypeEnum eServerType,
		string sDbUser, string sDbPassword,
		string sHostUser, string sHostPassword,
		bool bSSL,
		bool bUseProxy)
	{
		if (!IsInternetAvailable())
			throw new ConnectionException(ConnectErrorEnum.NoInternetConnection, "No Internet connection detected");

		m_eServerType = eServerType;
		m_bUseProxy = bUseProxy;
		m_bSSL = bSSL;

		Host = sHost;
		ServerPath = sServerPath;
		// A negative port means "not set" and picks 443 for SSL or 80 otherwise; zero or a
		// positive value is kept.
		if (m_nPort < 0)
			m_nPort = (bSSL ? 443 : DEF_PORT);

		// Both the cookie and its copy are cleared so the next reply's Set-Cookie
		// starts a fresh session instead of reusing an older one.
		m_sSessionCookie = m_sSessionCookieTmp = null ;

		string sPost;
		{
			StringBuilder sb = new StringBuilder();
			sb.Append("cmd=connect&dsn=");
			// Empty optional values still send their key with an empty value, so the server always
			// sees all four fields.
			sb.Append(HttpUtility.UrlEncode(sDsnOrHost));
			sb.Append("&db=");
			if (!string.IsNullOrEmpty(sDatabase))
				sb.Append(HttpUtility.UrlEncode(sDatabase));
			sb.Append("&user=");
			if (!string.IsNullOrEmpty(sDbUser))
				sb.Append(HttpUtility.UrlEncode(sDbUser));
			sb.Append("&pswd=");
			if (!string.IsNullOrEmpty(sDbPassword))
				sb.Append(HttpUtility.UrlEncode(sDbPassword));
			sPost = sb.ToString();
		}

		string sUrl = CreateUrl("connect");
		return SendHttpRequest(sUrl, sPost);
	}


	/// <summary>
	/// Disconnect from a database
	/// </summary>
	public void Disconnect()
	{
		try
		{
			// With no session cookie there is no server session to close, so no request is sent.
			if (string.IsNullOrEmpty(m_sSessionCookie))
				return;
			string sUrl = CreateUrl("connect");
			SendHttpRequest(sUrl, "cmd=disconnect");
		}
		finally
		{
			// Runs even when the disconnect request throws, so local state always ends
			// disconnected.
			m_sSessionCookie = m_sSessionCookieTmp = null ;
		}
	}


	/// <summary>
	/// Given schema information, return the requested schema
	/// </summary>
	/// <param name="eSchemaType">What schema to retrieve</param>
	/// <param name="sFilter">Filter on database name (pass null to use default)</param>
	/// <param name="vsRestrictions">Restrictions to apply</param>
	/// <returns></returns>
	public Reply QuerySchema(SchemaTypeEnum eSchemaType, string sFilter, string[] vsRestrictions)
	{
		string sUrl = CreateUrl("queryschema");
		StringBuilder sb = new StringBuilder();
		sb.Append("schematype=");
		sb.Append(((int)eSchemaType).ToString());
		sb.Append('&');
		sb.Append("filter=");
		sb.Append(HttpUtility.UrlEncode(sFilter));
		if (vsRestrictions != null)
		{
			sb.Append('&');
			sb.Append("restrictions=");
			// Each restriction is encoded on its own and joined with an encoded '|', so a '|'
			// inside a value stays distinct from the separator.
			int nMax = vsRestrictions.Length;
			for (int i = 0; i < nMax; i++)
			{
				// for restrictions, we separate each element with %7c char
				if (i > 0)
					sb.Append("%7C");
				sb.Append(HttpUtility.UrlEncode(vsRestrictions[i]));
			}
		}
		string sPost = sb.ToString();
		Reply r = SendHttpRequest(sUrl, sPost);
		return r;	
	}


	/// <summary>
	/// Take the specified sql command, logs in to the server and executes the command
	/// </summary>
	/// <param name="sCmd">What command to run</param>
	/// <param name="eCmdType">type of command</param>
	/// <param name="nMaxRows">Max rows to return</param>
	/// <returns></returns>
	public Reply Execute(string sCmd, CmdTypeEnum eCmdType, int nMaxRows)
	{
		// clip max rows in demo mode
		if (!IsUserLicensed())
			nMaxRows = Math.Min(nMaxRows, MIN_ROWS_FOR_DEMO);
		string sUrl = CreateUrl("sql");
		StringBuilder sb = new StringBuilder();
		sb.Append("cmdtype=");
		sb.Append(((int)eCmdType).ToString());
		sb.Append('&');
		sb.Append("maxrows=");
		sb.Append(nMaxRows.ToString());
		sb.Append('&');
		sb.Append("sql=");
		sb.Append(HttpUtility.UrlEncode(sCmd));
		string sPost = sb.ToString();
		Reply r = SendHttpRequest(sUrl, sPost);
		return r;	
	}

	/// <summary>
	/// Retrieves additional rows from a select statement in execute() that was truncated because too many rows
	/// </summary>
	/// <param name="nMaxRows">How many rows to get</param>
	/// <returns></returns>
	public Reply GetMoreRows(int nMaxRows)
	{
		// clip max rows in demo mode
		if (!IsUserLicensed())
			nMaxRows = Math.Min(nMaxRows, MIN_ROWS_FOR_DEMO);
		string sUrl = CreateUrl("morerows");
		// Uses the same demo cap as Execute, so an unlicensed user never gets more than 10 rows
		// per call.
		string sPost = string.Format("maxrows={0}", nMaxRows);
		Reply r = SendHttpRequest(sUrl, sPost);
		return r;	
	}


	#endregion


	#region public utility methods
	/// <summary>
	/// Tests whether we are connected
	/// </summary>
	/// <param name="bCheckServer">Passes if we are connected to the server</param>
	/// <returns>True if we are connected</returns>
	public bool IsConnected(bool bCheckServer)
	{
		// Without a session cookie the answer is false without any request.
		if (string.IsNullOrEmpty(m_sSessionCookie))
			return false;

		// A session cookie held counts as connected locally.
		bool bConnected = true;
		if (bCheckServer)
		{
			// We're connected locally, do a round trip to ensure we are still connected
			string sUrl = CreateUrl("connect");
			string sPost = "cmd=isconnected";
			Reply r = SendHttpRequest(sUrl, sPost);
			bConnected = (r.Result == 0);
		}
		
		return bConnected;
	}

	#endregion

	#region private networking methods
	private Reply SendHttpRequest(string sUrl, string sPost)
	{
		// make a POST request to sUrl
		HttpWebRequest http = (HttpWebRequest)WebRequest.Create(sUrl);
		http.KeepAlive=true;
		http.Method="POST";
		http.ContentType = "application/x-www-form-urlencoded; charset=utf-8";
		// No caching, since every POST changes or reads server-side session state.
		http.CachePolicy = new HttpRequestCachePolicy(HttpRequestCacheLevel.NoCacheNoStore);
		//
		if (!string.IsNullOrEmpty(m_sSessionCookie))
			http.Headers.Add("Cookie", m_sSessionCookie);
		//
		http.Timeout = m_nTimeout * MSECS_IN_SECONDS;
		if (m_bUseProxy)
		{
			string sProxy;
			// A port of zero or below means the proxy string is used as given, which may already
			// hold a port.
			if (m_nProxyPort > 0)
				sProxy = string.Format("{0}:{1}", m_sProxy, m_nProxyPort);
			else
				sProxy = m_sProxy;
			WebProxy proxyData = new WebProxy(sProxy);
			proxyData.Credentials = new NetworkCredential(m_sProxyUser, m_sProxyPassword);
			http.Proxy	=	proxyData;
		}

		// The post body is already URL-encoded, so every byte is ASCII and the length matches the
		// bytes written.
		ASCIIEncoding encoding = new ASCIIEncoding();
		byte[] data = encoding.GetBytes(sPost);
		// ContentLength must be set before GetRequestStream, or the request cannot be sent with a
		// fixed length.
		http.ContentLength = data.Length;
		Stream reqStream = http.GetRequestStream();
		reqStream.Write(data, 0, data.Length);
		reqStream.Close();

		try 
		{
			// Non-success HTTP statuses usually surface as WebException from GetResponse and end
			// up as ConnectErrorEnum.Unexpected below; the status check covers the rest.
			HttpWebResponse resp = (HttpWebResponse)http.GetResponse();
			if (resp.StatusCode != HttpStatusCode.OK)
			{
				// A 500 status drops the session cookie, so the next Connect or request starts a
				// new session.
				if (resp.StatusCode == HttpStatusCode.InternalServerError)
					m_sSessionCookie = m_sSessionCookieTmp = null ;
				throw new ConnectionException((ConnectErrorEnum)resp.StatusCode, resp.StatusDescription);
			}

			// if this is the first response after first connect, then we 
			// intialize the cookie with what the host sends back from this connect()
			if (string.IsNullOrEmpty(m_sSessionCookie))
			{
				// A Session Cookie is SessionID, PHPSESSID
				// A reply without Set-Cookie leaves the session unset, as another cookie does.
				string sCookies = resp.Headers["set-cookie"] ?? "";
				string[] vsCookies = sCookies.Split(new char[]{';'});

				string sSessionCookie;
				if (m_eServerType == ServerTypeEnum.ASP)
					sSessionCookie = "ASPSESSIONID";
				else
					sSessionCookie = "PHPSESSID";

				// Only the first name=value pair of the Set-Cookie header is checked,
				// case-insensitively against the session cookie name for the server type; any
				// other cookie leaves the session unset here.
				if (0 == string.Compare(vsCookies[0], 0, sSessionCookie, 0, sSessionCookie.Length, true))
					m_sSessionCookie = m_sSessionCookieTmp = vsCookies[0];
			}
			// The copy belongs to this instance, so a connection never picks up another
			// connection's session.
			if (string.IsNullOrEmpty(m_sSessionCookie))
				m_sSessionCookie = m_sSessionCookieTmp;

			Stream s = resp.GetResponseStream();
			Reply r= null;
			try
			{
				// External entity and DTD resolution is turned off by clearing the resolver.
				XmlTextReader xr = new XmlTextReader(s);
				xr.XmlResolver = null;
				xr.WhitespaceHandling = WhitespaceHandling.Significant;
				r = parseReply(xr);
			}
			finally
			{
				s.Close();
				resp.Close();
			}
			return r;
		}
		catch (WebException ex)
		{
			throw new ConnectionException(ConnectErrorEnum.Unexpected, ex.Message, ex);
		}
	}

	private Reply parseReply(XmlTextReader xtr)
	{
		Reply r = new Reply();
		while (xtr.Read())
		{
			switch (xtr.NodeType)
			{
			case XmlNodeType.Element:
				if (0 == string.Compare(xtr.Name, "REPLY", true))
				{
					string sReplyType;
					string sResult;
					sReplyType = xtr.GetAttribute("type");
					sResult = xtr.GetAttribute("result");
					// A missing or non-numeric result attribute throws here and ends the parse.
					r._nResult = int.Parse(sResult);
					switch (sReplyType)
					{
					case "CONNECT":
						// should have the following attributes: database, user, defdatabase, server, ver
						r._replyType = ReplyTypeEnum.Connect;

						// get server version#
						sResult = xtr.GetAttribute("ver");
						float fVer;
						// A missing or bad version leaves zero.
						float.TryParse(sResult, out fVer);
						// The version is scaled by ten to compare as an integer; for example "1.2"
						// becomes 12.
						m_nServerVersion = (int)(fVer * 10); // we will work with ints
						if (m_nServerVersion > MAX_SERVER_VERSION)
						    r.addError("The server files are a newer version, and SqlWeb Explorer may not work properly with it - you should upgrade ASAP.");

						sResult = xtr.GetAttribute("database");
						m_sDatabase = sResult;
						sResult = xtr.GetAttribute("user");
						m_sUser = sResult;
						sResult = xtr.GetAttribute("defdatabase");
						sResult = xtr.GetAttribute("server");
						m_sServer = sResult;
						m_eDbServerType = DatabaseKind.Unknown;
						if (!string.IsNullOrEmpty(m_sServer))
						{
							string sServer = m_sServer.ToLower();
							if (sServer.Contains("sql server"))
								m_eDbServerType = DatabaseKind.SqlServer;
							else if (sServer.Contains("oracle"))
								m_eDbServerType = DatabaseKind.Oracle;
							else if (sServer.Contains("access"))	   // Access/Jet Database
								m_eDbServerType = DatabaseKind.Access;
							else if (sServer.Contains("mysql"))
								m_eDbServerType = DatabaseKind.MySql;
						}
						break;
					case "DISCONNECT":
						r._replyType = ReplyTypeEnum.Disconnect;
						break;
					case "ISCONNECTED":
						r._replyType = ReplyTypeEnum.IsConnected;
						break;
					case "QUERY_SCHEMA":
						r._replyType = ReplyTypeEnum.QuerySchema;
						break;
					case "SQL":
						// should have affected rows for non-query statements
						r._replyType = ReplyTypeEnum.Sql;
						sResult = xtr.GetAttribute("rows_affected");
						if (!string.IsNullOrEmpty(sResult))
							r.RowsAffected = int.Parse(sResult);
						break;
					case "BATCH":
						r._replyType = ReplyTypeEnum.Batch;
						break;
					case "MORE_ROWS":
						r._replyType = ReplyTypeEnum.GetMoreRows;
						break;
					case "INVALID_CMD":
						r._replyType = ReplyTypeEnum.InvalidCmd;
						// sResult still holds the result attribute at this point, so that is what
						// the message shows.
						r.addError(string.Format("Invalid Command: {0}", sResult));
						break;
					}
				}
				else if (0 == string.Compare(xtr.Name, "DATASET", true))
				{
					// add dataset only if successful.
					if (r.Result == 0/*SUCCESS*/)
						parseDataset(xtr, r);
				}
				else if (0 == string.Compare(xtr.Name, "ERRORS", true))
				{
					parseErrors(xtr, r);
				}
				else if (0 == string.Compare(xtr.Name, "MORE_ROWS", true))
				{
					r.MoreRows = true;
				}
				else
				{
					r.addError(string.Format("Unrecognized tag in reply: {0}", xtr.Name));
				}
				break;
			case XmlNodeType.Attribute:
				break;
			case XmlNodeType.Text:
				break;
			case XmlNodeType.EndElement:
				break;
			case XmlNodeType.EndEntity:
				break;
			case XmlNodeType.XmlDeclaration:
				break;
			}
		}
		// A result code of 500 in the reply body is treated like an HTTP 500 and also drops the
		// session.
		if (r.Result == 500)
		{
			m_sSessionCookie = m_sSessionCookieTmp = null ;
		}
		return r;
	}

	private void parseErrors(XmlTextReader xtr, Reply r)
	{
		while (xtr.Read())
		{
			switch (xtr.NodeType)
			{
			case XmlNodeType.Element:
				if (0 == string.Compare(xtr.Name, "ERROR", true))
					parseError(xtr, r);
				else
					r.addError(string.Format("Unrecognized tag in reply: {0}", xtr.Name));
				break;
			// The first end tag, that of ERRORS, ends the list.
			case XmlNodeType.EndElement:
				return;
			}
		}

	}
	private void parseError(XmlTextReader xtr, Reply r)
	{
		string val;
		DbError e = new DbError();
		val = xtr.GetAttribute("num");
		if (!string.IsNullOrEmpty(val))
			e._nErrNum = int.Parse(val);
		val = xtr.GetAttribute("source");
		if (!string.IsNullOrEmpty(val))
			e._sSource = val;
		val = xtr.GetAttribute("state");
		if (!string.IsNullOrEmpty(val))
			e._sState = val;
		// The reader moves onto the text node of ERROR and then past it, so each ERROR must hold
		// exactly one text node.
		xtr.Read();
		val = xtr.Value;
		if (!string.IsNullOrEmpty(val))
			e._sText = val;
		r.addError(e);
		xtr.Read();
	}

	private void parseDataset(XmlTextReader xtr, Reply r)
	{
		// Every DATASET starts a new table, so a reply keeps only its last dataset.
		r._dataTable = new DataTable();
		while (xtr.Read())
		{
			switch (xtr.NodeType)
			{
			case XmlNodeType.Element:
				if (0 == string.Compare(xtr.Name, "SCHEMA", true))
					parseDatasetSchema(xtr, r);
				else if (0 == string.Compare(xtr.Name, "DATA", true))
					parseDatasetData(xtr, r);
				else
					r.addError(string.Format("Unrecognized tag in reply: {0}", xtr.Name));
				break;
			case XmlNodeType.EndElement:
				return;
			}
		}
	}
	private void parseDatasetSchema(XmlTextReader xtr, Reply r)
	{
		int nCol = 0;
		DataColumnCollection dc = r.DataTable.Columns;
		while (xtr.Read())
		{
			switch (xtr.NodeType)
			{
			case XmlNodeType.Element:
				if (0 == string.Compare(xtr.Name, "C", true))
				{
					// Columns are numbered from 1 for the default names, for example COLUMN_001.
					nCol++;
					parseDatasetColumn(xtr, nCol, dc);
				}
				else
					r.addError(string.Format("Unrecognized tag in reply: {0}", xtr.Name));
				break;
			case XmlNodeType.EndElement:
				return;
			}
		}
	}

	private void parseDatasetColumn(XmlTextReader xtr, int nCol, DataColumnCollection dc)
	{
		string sName = xtr.GetAttribute("name");
		if (string.IsNullOrEmpty(sName))
			sName = string.Format("COLUMN_{0}", nCol.ToString("000"));

		DataTypeEnum eType = DataTypeEnum.Invalid;
		string sType = xtr.GetAttribute("type");
		// The type is an integer code; a missing code leaves Invalid, which maps to string.
		if (!string.IsNullOrEmpty(sType))
			eType = (DataTypeEnum)int.Parse(sType);

		// convert SqlWeb datatypes to .NET DataSet types
		Type netType = typeof(string);
		switch (eType)
		{
		case DataTypeEnum.I1:
			netType = typeof(sbyte);
			break;
		case DataTypeEnum.UI1:
			netType = typeof(byte);
			break;
		case DataTypeEnum.I2:
			netType = typeof(short);
			break;
		case DataTypeEnum.UI2:
			netType = typeof(ushort);
			break;
		case DataTypeEnum.I4:
			netType = typeof(int);
			break;
		case DataTypeEnum.UI4:
			netType = typeof(uint);
			break;
		case DataTypeEnum.I8:
			netType = typeof(long);
			break;
		case DataTypeEnum.UI8:
			netType = typeof(ulong);
			break;
		case DataTypeEnum.R4:
			netType = typeof(float);
			break;
		case DataTypeEnum.R8:
			netType = typeof(double);
			break;
		case DataTypeEnum.Currency: // Currency is CY type (monetary)
			netType = typeof(decimal);
			break;
		case DataTypeEnum.Numeric: // Numeric is DB Numeric
			netType = typeof(decimal);
			break;

		case DataTypeEnum.Boolean:
			netType = typeof(bool);
			break;

		case DataTypeEnum.FileTime:
		case DataTypeEnum.Date: // Date is VT_DATE
		case DataTypeEnum.DbDate:
		case DataTypeEnum.DbTime:
		case DataTypeEnum.DbTimeStamp:
		case DataTypeEnum.DbFileTime:
			netType = typeof(DateTime);
			break;

		case DataTypeEnum.GUID:
			netType = typeof(Guid);
			break;

		case DataTypeEnum.Decimal:
		case DataTypeEnum.Variant:
		case DataTypeEnum.IDispatch:
		case DataTypeEnum.IUnknown:
		case DataTypeEnum.UserDefined:
		case DataTypeEnum.Error:
		case DataTypeEnum.Chapter:
			break;

		case DataTypeEnum.Binary:
		case DataTypeEnum.VarBinary:
		case DataTypeEnum.LongVarBinary:
			netType = typeof(byte[]);
			break;

		case DataTypeEnum.Char:
		case DataTypeEnum.VarChar:
		case DataTypeEnum.LongVarChar:
		case DataTypeEnum.WChar:
		case DataTypeEnum.VarWChar:
		case DataTypeEnum.LongVarWChar:
		case DataTypeEnum.BSTR:
		default:
			break;
		}

		// Columns are added in document order, and row values are later placed by that same
		// position.
		DataColumn dcNew = new DataColumn(sName, netType);
		dc.Add(dcNew);
	}

	private void parseDatasetData(XmlTextReader xtr, Reply r)
	{
		while (xtr.Read())
		{
			switch (xtr.NodeType)
			{
			case XmlNodeType.Element:
				if (0 == string.Compare(xtr.Name, "R", true))
					parseDatasetRow(xtr, r);
				else
					r.addError(string.Format("Unrecognized tag in reply: {0}", xtr.Name));
				break;
			case XmlNodeType.EndElement:
				return;
			}
		}
	}

	private void parseDatasetRow(XmlTextReader xtr, Reply r)
	{
		int nCol = 0;
		// a column flagged with the "n" attribute is left as DbNull
		bool bDbNull = false;
		DataRow rw = r.DataTable.NewRow();
		DataColumnCollection dc = r.DataTable.Columns;
		while (xtr.Read())
		{
			XmlNodeType xnType = xtr.NodeType;
			switch (xnType)
			{
			case XmlNodeType.Element:
				// Cell tags are matched case-sensitively here, unlike the other tags.
				if (0 != string.Compare(xtr.Name, "C", false))
				{
					r.addError(string.Format("Unrecognized tag in reply: {0}", xtr.Name));
					return;
				}
				// A cell with an "n" attribute is left unset, so it stays DBNull.
				bDbNull = (null != xtr.GetAttribute("n"));
				xtr.Read(); // read text value of element
				// add this column only if it has a value.  DataColumns
				// automatically set null if value is not present
				if (!bDbNull)
				{
					DataColumn datCol = dc[nCol];
					if (xtr.NodeType == XmlNodeType.Text ||
						xtr.NodeType == XmlNodeType.CDATA)
					{
						string sVal = xtr.Value;
						if (datCol.DataType == typeof(Boolean))
							rw[nCol] = (sVal[0] == '0') ? false : true;
						else if (datCol.DataType == typeof(string))
							rw[nCol] = sVal;
						else if (sVal.Length > 0 && datCol.DataType != typeof(byte[]))
							rw[nCol] = sVal;
					}
					else if (datCol.DataType == typeof(string))
					{
						// An element with no text gives an empty string for string columns and
						// DBNull for others.
						rw[nCol] = "";
					}
					xtr.Read();
				}
				// The column index moves on only when the reader sits on the cell's end tag,
				// keeping values aligned with columns.
				if (xtr.NodeType == XmlNodeType.EndElement)
					nCol++;
				break;
			case XmlNodeType.EndElement:
				// The row is added only on the R end tag, so a row cut short by an unknown tag is
				// dropped.
				if (xtr.Name == "R")
				{
					r.DataTable.Rows.Add(rw);
					return;
				}
				break;
			}
		}
	}

	#endregion // parsing
	}
}
