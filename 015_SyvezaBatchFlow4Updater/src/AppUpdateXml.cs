/*
 * Holds one update entry read from an XML file on a server: version, download URI, file name, MD5,
 * description, launch arguments and restrictions. ExistsOnServer checks that the XML is reachable
 * over HTTP, Parse reads the entry for one application id, and IsNewerThen compares its version
 * with an installed one. Both static methods turn any failure into false or null instead of
 * throwing.
 */
using System;
using System.Xml;
using System.Net;

namespace Syveza.BatchFlow4.Updater
{
	public class AppUpdateXml
	{
		#region "Properties"


		private Version _version;
		internal Version Version { get { return _version; } }

		private Uri _uri;
		internal Uri Uri { get { return _uri; } }


		private string _fileName;
		internal string FileName { get { return _fileName; } }


		private string _md5;
		internal string MD5 { get { return _md5; } }


		private string _description;
		internal string Description { get { return _description; } }


		private string _launchArgs;
		internal string LaunchArgs { get { return _launchArgs; } }


		private string _restrictions;
		internal string Restrictions { get { return _restrictions; } }

		#endregion

		#region "Methods"

		//********************************************************************
		/// <summary>
		/// Creates a new update information instance
		/// </summary>
		internal AppUpdateXml(Version version, Uri uri, string fileName, string md5, string description, string launchArgs, string restrictions)
		{
			_version = version;
			_uri = uri;
			_fileName = fileName;
			_md5 = md5;
			_description = description;
			_launchArgs = launchArgs;
			_restrictions = restrictions;
		}

		//********************************************************************
		/// <summary>
		/// Determines whether current instance is newer then a given Verion
		/// </summary>
		internal bool IsNewerThen(Version version)
		{
			return _version > version;

		}


		/// <summary>
		/// True only for a 200 response; a non-HTTP URI yields a null request whose use throws, and
		/// that, like any network or error status exception, is caught and gives false.
		/// </summary>
		internal static bool ExistsOnServer(Uri location)
		{
			try
			{
				HttpWebRequest request = WebRequest.Create(location.AbsoluteUri) as HttpWebRequest;
				HttpWebResponse response = request.GetResponse() as HttpWebResponse;
				bool ok = response.StatusCode == HttpStatusCode.OK;
				response.Close();
				return ok;
			}
			catch (Exception)
			{
				return false;
			}
		}



		//*********************************************************************
		/// <summary>
		/// Parses an online XML and creates an instance
		/// </summary>
		internal static AppUpdateXml Parse(Uri location, string appID)
		{
			Version version = null;
			string url = "";
			string fileName = "";
			string md5 = "";
			string description = "";
			string launchArgs = "";
			string restrictions = "";

			try
			{
				XmlDocument doc = new XmlDocument();
				// With no resolver, external references such as DTDs in the downloaded XML are not
				// fetched while parsing.
				doc.XmlResolver = null;
				doc.Load(location.AbsoluteUri);
				// Picks the first update element anywhere in the document whose appId attribute
				// equals appID; no match returns null.
				XmlNode updateNode = doc.DocumentElement.SelectSingleNode("//update[@appId='" + appID + "']");
				if (updateNode == null) return null;

				// Every child element read here must exist: a missing one makes the indexer return
				// null and the resulting exception, like a bad version string or a relative url,
				// is caught below and turns into null.
				version = Version.Parse(updateNode["version"].InnerText);
				url = updateNode["url"].InnerText;
				fileName = updateNode["fileName"].InnerText;
				md5 = updateNode["md5"].InnerText;
				description = updateNode["description"].InnerText;
				launchArgs = updateNode["launchArgs"].InnerText;
				restrictions = updateNode["restrictions"].InnerText;

				return new AppUpdateXml(version, new Uri(url), fileName, md5, description, launchArgs, restrictions);
			}
			catch
			{
				return null;
			}
		}

		#endregion

		
	}
}
