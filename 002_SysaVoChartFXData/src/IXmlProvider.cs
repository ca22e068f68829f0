using System;
using System.Xml;
using System.ComponentModel;
using SysaVo.ChartFX.Base;

namespace SysaVo.ChartFX.Data
{
	/// <summary>
	/// Summary description for XmlDataProvider.
	/// </summary>
	public class XmlDataProvider: SysaVo.ChartFX.Base.IDataProvider
	{
		XmlDocument doc;
		internal XmlNode currentNode;
		internal System.Globalization.CultureInfo cultureInfo;
		internal string dateFormatText;
		internal bool rowValueTagFlag;

		/// <summary>
		/// Initializes a new instance of the <see cref="XmlDataProvider"/> class.
		/// </summary>
		public XmlDataProvider()
		{
			doc = new XmlDocument();
			// A null resolver stops external DTDs and entities from being fetched while loading.
			doc.XmlResolver = null;
			cultureInfo = new System.Globalization.CultureInfo("en-US");
			dateFormatText = null;
		}

		/// <summary>
		/// Format string that should be used for formatting dates. If <see langword="null"/>, the characters will be returned without any formatting.
		/// </summary>
		public string DateFormat
		{
			get { return dateFormatText; }
			set { dateFormatText = value; }
		}

		/// <summary>
		/// <see cref="System.Globalization.CultureInfo"/> object representing the culture value that will be used for formatting the data it retrieves.
		/// </summary>
		public System.Globalization.CultureInfo Culture
		{
			get { return cultureInfo; }
			set { cultureInfo = value; }
		}

		/// <summary>
		/// If set to <see langword="true"/>, the XmlDataProvider will obtain the value of the RowValue tag for non attribute enabled columns.
		/// </summary>
		public bool RowValueTag
		{
			get { return rowValueTagFlag; }
			set { rowValueTagFlag = value; }
		}

		/// <summary>
		/// Loads the XML document from the specified string.
		/// </summary>
		/// <param name="xml">String containing the XML data.</param>
		public void LoadXml( string xml )
		{
			doc.LoadXml(xml);
		}

		/// <overloads>
		/// Loads the XML document from the specified URL.
		/// </overloads>
		/// <summary>
		/// Loads the XML document from the specified URL.
		/// </summary>
		/// <param name="fileName">URL for the file containing the XML document to load. The URL can be either a local file URL (e.g. "file://localhost/c:\mydir\myfile.xml") or an HTTP URL (e.g. "http://server/myfile.xml").</param>
		public void Load( string fileName )
		{
			doc.Load(fileName);
		}

		/// <summary>
		/// Loads the XML document from the specified stream.
		/// </summary>
		/// <param name="stream">Stream containing the XML document to load.</param>
		public void Load( System.IO.Stream stream )
		{
			doc.Load(stream);
		}

		object SysaVo.ChartFX.Base.IDataProvider.Current
		{
			get { return this; }
		}

		/// <summary>
		/// The document must have a root element with a COLUMNS child. Each child of COLUMNS
		/// defines one column, in order.
		/// </summary>
		PropertyDescriptorCollection SysaVo.ChartFX.Base.IDataProvider.GetItemProperties()
		{
			// The date pattern is fixed here, before any date is parsed.
			if (dateFormatText == null) dateFormatText = cultureInfo.DateTimeFormat.ShortDatePattern;

			int i=0;
			XmlNode nodeCols = doc.DocumentElement["COLUMNS"];
			PropertyDescriptor[] aCollection = new PropertyDescriptor[nodeCols.ChildNodes.Count];

			foreach (XmlNode node in nodeCols)
			{
				XmlAttributeCollection attrs = node.Attributes;

				string sName, sType, sDescription;
				XmlAttribute attrDescr;
				try
				{
					sName = attrs["NAME"].Value;
					sType = attrs["TYPE"].Value;
				}
				catch
				{
					throw (new Exception("Invalid Column Attributes"));
				}

				attrDescr =attrs["DESCRIPTION"];
				sDescription = attrDescr != null ? attrDescr.Value : null;

				aCollection[i++] =
					new XmlColumnDescriptor(sName, ParseColumnType(sType), sDescription);

			}
			// The cursor starts on COLUMNS itself, so the first MoveNext moves to its next
			// sibling, which is the first data row.
			currentNode = nodeCols;
			return new PropertyDescriptorCollection(aCollection);
		}

		int SysaVo.ChartFX.Base.IDataProvider.Position
		{
			get { return -1;  }
			set {}
		}

		int SysaVo.ChartFX.Base.IDataProvider.Count
		{
			get { return -1; }
		}

		bool SysaVo.ChartFX.Base.IDataProvider.MoveNext()
		{
			try
			{
				// Rows are the siblings that follow COLUMNS. Comments or whitespace nodes there
				// also count as rows.
				currentNode = currentNode.NextSibling;
				if (currentNode == null) return false;
				return true;
			}
			catch
			{
				return false;
			}
		}

		SysaVo.ChartFX.Base.DataProviderFlags SysaVo.ChartFX.Base.IDataProvider.Flags
		{
			get {  return ( SysaVo.ChartFX.Base.DataProviderFlags.SupportsStrictTypes ); }
		}

		/// <summary>
		/// Gets the type.
		/// </summary>
		/// <param name="sType">Type of the s.</param>
		internal Type ParseColumnType(string sType)
		{
			// Type names are matched case-insensitively, for example "Integer" or "DATE". Any
			// other name throws.
			switch (sType.ToLower(cultureInfo))
			{
				case "string":
					return (typeof(string));
				case "integer":
					return (typeof(int));
				case "double":
					return (typeof(double));
				case "short":
					return (typeof(short));
				case "float":
					return (typeof(float));
				case "boolean":
					return (typeof(bool));
				case "byte":
					return (typeof(byte));
				case "date":
					return (typeof(DateTime));
				default:
					throw (new Exception("Invalid Column Type"));
			}
		}
	}

	/// <summary>
	/// XmlColumnDescriptor class
	/// </summary>
	internal class XmlColumnDescriptor: SysaVo.ChartFX.Base.TypedDescriptor
	{
		string m_sName;
		string displayName;
		System.TypeCode m_nTypecode;

		/// <summary>
		/// Initializes a new instance of the <see cref="XmlColumnDescriptor"/> class.
		/// </summary>
		/// <param name="sName">Name of the s.</param>
		/// <param name="type">The type.</param>
		/// <param name="sDescription">The s description.</param>
		public XmlColumnDescriptor(string sName, Type type, string sDescription): base(sName, type)
		{
			m_sName = sName;
			displayName = sDescription;
			m_nTypecode = Type.GetTypeCode(type);
		}

		/// <summary>
		/// Gets a value indicating whether the Description of the member.
		/// </summary>
		/// <value>
		/// <see cref="string"/> containing the description of the property.
		/// </value>
		public override string DisplayName
		{
			get
			{
				return displayName != null ? displayName : m_sName;
			}
		}

		/// <summary>
		/// Gets the value.
		/// </summary>
		/// <param name="obj">The obj.</param>
		public override object GetValue(object obj)
		{
			XmlDataProvider xmldp = (XmlDataProvider) obj;
			string strVal = null;
			
			// In element mode, the value is the inner text of the first child element whose NAME
			// attribute matches the column name.
			if (xmldp.rowValueTagFlag)
			{
				foreach(XmlNode node in xmldp.currentNode.ChildNodes)
				{
					XmlAttribute nameAttr = node.Attributes["NAME"];
					if (nameAttr != null && nameAttr.Value == m_sName)
					{
						strVal = node.InnerText;
						break;
					}
				}
				if (strVal == null) return null;
			}
			else
			{
				// In attribute mode, the value is the row attribute named after the column. A
				// missing attribute gives null.
				XmlAttribute attr = xmldp.currentNode.Attributes[m_sName];
				if (attr == null) return null;

				strVal = attr.Value;
			}

			// An empty string means null for every type except string, where it stays an empty
			// string.
			if (strVal.Length == 0 && m_nTypecode != TypeCode.String)
			{
				return null;
			}

			switch (m_nTypecode)
			{
				case TypeCode.String:
					return strVal;
				case TypeCode.Int32:
					return Int32.Parse(strVal, xmldp.cultureInfo);
				case TypeCode.Double:
					return Double.Parse(strVal, xmldp.cultureInfo);
				case TypeCode.Int16:
					return Int16.Parse(strVal, xmldp.cultureInfo);
				case TypeCode.Boolean:
					// Boolean.Parse ignores the culture and accepts only "True" or "False", in any
					// case.
					return Boolean.Parse(strVal);
				case TypeCode.Single:
					return Single.Parse(strVal, xmldp.cultureInfo);
				case TypeCode.Byte:
					return Byte.Parse(strVal, xmldp.cultureInfo);
				case TypeCode.DateTime:
					// Dates must match the format exactly; for example, with "MM/dd/yyyy" the text
					// "3/5/2020" fails and "03/05/2020" parses.
					return DateTime.ParseExact(strVal, xmldp.dateFormatText, xmldp.cultureInfo);
				default:
					return strVal;
			}
		}
	}

}
