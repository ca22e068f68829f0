/*
 * Writes the attribute sets of tree nodes from a catalog dialog to an XML file and wraps a native
 * window handle for WinForms. attribXML opens the writer, writes the NEM_ATTRIBUTES root and calls
 * SaveAttributes once per node that has attributes: either each child, tagged with its text, or
 * the node itself. It returns the file name, not the XML text.
 */
using System;

using System.Collections;
using System.Windows.Forms;
using System.Text;
using System.Threading; //for Thread
using System.Xml; //for XML methods

using Dormebex.UserCatalog; //Dormebex classes

internal class Work
{
    public static demokatalog m_pDlg = null;
    public static unsafe HWND__* hWndParent;
    public static int m_ReturnValue = 0;
    public static TreeNode node;


    public static Thread m_pThread = null;

    public static string codetext = null;

    /// <summary>
    /// Walks the SortedList by index, so attributes come out in key order; each key is looked up on
    /// pDlg to get its IFNR and TYPE.
    /// </summary>
    public static void SaveAttributes(SortedList attributes, demokatalog pDlg, string pos, XmlTextWriter textWriter)
    {
        textWriter.WriteStartElement("NEM_ATTRIB_SET");

        // The position goes first, as an extra attribute with IFNR 83 and type C.
        if (
            pos != null
            ) //if pos defined, write it (for expanded matching)
        {
            textWriter.WriteStartElement("NEM_ATTRIB");
            textWriter.WriteAttributeString("IFNR", "83");
            textWriter.WriteAttributeString("TYPE", "C");
            textWriter.WriteString(pos);
            textWriter.WriteEndElement();
        }

        if (attributes.Count > 0)
        {
            for (int i = 0; i < attributes.Count; i++)
            {
                textWriter.WriteStartElement("NEM_ATTRIB");
                string name;
                // Values must be strings, or the cast throws.
                string @value = (string) attributes.GetByIndex(i);
                name = (string) attributes.GetKey(i);

                DormerioAttribute attrib;
                attrib = pDlg.getNemAttributInformation(name);

                textWriter.WriteAttributeString("IFNR", attrib.ifnr.ToString());
                textWriter.WriteAttributeString("TYPE", attrib.datentyp.ToString());
                textWriter.WriteString(@value);
                textWriter.WriteEndElement();
            }
        }
        textWriter.WriteEndElement();
    }

    public static string attribXML(TreeNode node, demokatalog pDlg,
                                   bool subEntries) //subEntries=true for spec entry attribles
    {
        string docName = "CatalogData.xml";
        // The relative name resolves against the current directory, and an existing file there is
        // overwritten.
        XmlTextWriter textWriter = new XmlTextWriter(docName, Encoding.Default);

        textWriter.WriteStartDocument();

        textWriter.WriteStartElement("NEM_ATTRIBUTES");


        // Children whose attributes are null are skipped, so three children with one null give two
        // sets.
        if (subEntries)
        {
            TreeNodeCollection nodeChildren = node.Nodes;
            for (int i = 0; i < nodeChildren.Count; i++)
            {
                TreeNode childNode = nodeChildren[i];
                SortedList childAttributes = pDlg.getAttributes(childNode);
                if (childAttributes != null)
                {
                    SaveAttributes(childAttributes, pDlg, childNode.Text, textWriter);
                }
            }
        }
        else
        {
            SortedList attributes = pDlg.getAttributes(node);
            if (attributes != null)
            {
                SaveAttributes(attributes, pDlg, null, textWriter);
            }
        }

        textWriter.WriteEndElement();

        textWriter.Close();

        return docName;
    }
}

/// <summary>
/// Lets a raw HWND pointer act as an IWin32Window, the owner type that WinForms methods accept.
/// </summary>
internal class WindowWrapper : IWin32Window
{
    private IntPtr _hwnd;

    public unsafe WindowWrapper(HWND__* handle)
    {
        // The pointer is copied into an IntPtr as it is, without any check.
        IntPtr p = (IntPtr)(void*)handle;
        _hwnd = p;
    }

    public IntPtr Handle
    {
        get { return _hwnd; }
    }
}
