/*
 * Reads a catalogue tree from an XML file into a Windows Forms TreeView and offers helpers for the
 * loaded tree: checking or unchecking whole subtrees, finding a node by its text, and reading back
 * extra attributes kept in a node's Tag. The constructor must run first, because it builds the
 * file path from registry values. Deserializing walks the XML once, keeping the current parent
 * node and moving down on each non-empty opening element and up on each matching closing element.
 * Attributes other than the recognised three are gathered into a SortedList that replaces the
 * node's Tag, which getAttributes later returns.
 */
using System;
using System.Collections.Generic;
using System.Xml;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.Win32;
using System.Collections;

namespace Dormebex.UserCatalog
{
    public class KatalogSerializer
    {
        private const String XmlNodeTag = "node";
        private const String XmlBgrTag = "Baugruppe";
        private const String XmlPosTag = "Position";
        private const String XmlNodeTextAtt = "Codetext";
        private const String XmlNodeTagAtt = "tag";
        private const String XmlNodeImageIndexAtt = "Image";
        /// <summary>
        /// Full path of the catalogue file, set once in the constructor and used as the input of
        /// every DeserializeTreeView call.
        /// </summary>
        String katalog;
        
        public KatalogSerializer()
        {
            RegistryKey rk = Registry.LocalMachine;
            rk = rk.OpenSubKey("Software\\Dormebex\\Dormerio\\2008.0\\InstallRoot");
            // The registry values are joined with no separator, so DataDrive "D:" and DataPath
            // "\data" give "D:\data\etc\daten\MyCatalog.xml"; if the key or a value is absent, the
            // chained calls throw before the path is built.
            katalog = rk.GetValue("DataDrive").ToString() + rk.GetValue("DataPath").ToString() + "\\etc\\daten\\MyCatalog.xml";
        }

        public void DeserializeTreeView(TreeView treeView)
        {
            String filePath = katalog;
            XmlTextReader textReader = null;
            
            try
            {
                // Do not repaint the tree view until the
                //  operation completes.
                treeView.BeginUpdate();
                // Retrieve a XmlTextReader
                //  for reading the serialized data.
                textReader = new XmlTextReader(filePath);
                // With no resolver, external DTDs or entities named in the file are not fetched.
                textReader.XmlResolver = null;

                // Current parent for new nodes; null means new nodes go to the TreeView's top
                // level.
                TreeNode node = null;

                while (textReader.Read())
                {
                    if (textReader.NodeType == XmlNodeType.Element)
                    {
                        if (textReader.Name == XmlNodeTag ||
                            textReader.Name == XmlBgrTag ||
                            textReader.Name == XmlPosTag)
                        {
                            // IsEmptyElement is read before moving to the attributes, because once
                            // the reader sits on an attribute it no longer reports the element's
                            // emptiness.
                            TreeNode n = new TreeNode();
                            
                            // The Read method was first called
                            //  inside the while loop condition
                            //  statement.  Therefore, the current
                            //  node is an element node.
                            bool isEmptyElement =
                                textReader.IsEmptyElement;

                            // The element kind sets the defaults: a Baugruppe gets image 1, a
                            // string Tag and a beige background, a Position gets image 2, and a
                            // plain node is left unchecked.
                            if (textReader.Name == XmlBgrTag)
                            {
                                n.ImageIndex = 1;
                                n.Tag = XmlBgrTag;
                                n.BackColor = Color.Beige;
                            }
                            else
                                if (textReader.Name == XmlPosTag)
                                {
                                    n.ImageIndex = 2;
                                    n.Tag = XmlPosTag;
                                }
                                else
                                {
                                    n.Checked = false;
                                }
                                

                            // Retrieve the attributes of the current node.
                            int attributesCount = textReader.AttributeCount;

                            if (attributesCount > 0)
                            {
                                // Collects attributes that SetAttributeValue does not map onto a
                                // TreeNode property.
                                SortedList mySL = new SortedList();
                                for (int i = 0; i < attributesCount; i++)
                                {
                                    // Move to the next attribute.
                                    textReader.MoveToAttribute(i);
                                    SetAttributeValue(n,  mySL, textReader.Name, textReader.Value);
                                }
                                if (mySL.Count > 0)
                                {
                                    // Any collected attribute replaces the Tag, so a Baugruppe or
                                    // Position carrying one extra attribute loses its string Tag,
                                    // as does a value given by a "tag" attribute.
                                    n.Tag = mySL;
                                }
                            }

                            if (node != null)
                            {
                                node.Nodes.Add(n);
                            }
                            else
                            {
                                treeView.Nodes.Add(n);
                            }

                            // If the node is not an empty element, it is the 
                            //  current node and has children.  Otherwise, there
                            //  is no need to modify it because it is a leaf, and
                            //  any child nodes that appear in the XML document
                            //  following an empty element will be branch and
                            //  leaf children of the most recently processed 
                            //  non-leaf.
                            if (!isEmptyElement)
                            {
                                // Empty elements produce no EndElement, so only non-empty ones
                                // become the parent that a later closing tag pops.
                                node = n;
                            }
                        }
                    }
                    else if (textReader.NodeType == XmlNodeType.EndElement)
                    {
                        if (textReader.Name == XmlNodeTag ||
                            textReader.Name == XmlBgrTag  ||
                            textReader.Name == XmlPosTag)
                        {
                            // Steps back to the parent; closing a top-level element sets node to
                            // null again, so the next element is added at the root.
                            node = node.Parent;
                        }
                    }
                        // If the node has CDATA - add it to TreeNode's text.
                    else if (textReader.NodeType != XmlNodeType.XmlDeclaration)
                    {
                        if (textReader.NodeType == XmlNodeType.None)
                        {
                            // Returning still runs the finally block, so repainting resumes and
                            // the reader is closed.
                            return;
                        }

                        else if (textReader.NodeType == XmlNodeType.Text)
                        {
                            // Element text becomes a child node of the open element; whitespace
                            // arrives as a Whitespace node and is not added.
                            node.Nodes.Add(textReader.Value);
                        }

                    }
                }
            }
            finally
            {
                // Enable repainting of the tree view.
                treeView.EndUpdate();
                if (textReader != null)
                {
                    textReader.Close();
                }
            }
        }

        /// <summary>
        /// Maps Codetext to the node's text, Image to its image index and tag to its Tag, and
        /// passes any other attribute name into the list.
        /// </summary>
        private void SetAttributeValue(TreeNode node, SortedList mySL, String propertyName, String value)
        {
            if (propertyName == XmlNodeTextAtt)
            {
                node.Text = value;
            }
            else if (propertyName == XmlNodeImageIndexAtt)
            {
                // Int32.Parse throws on a non-numeric Image value, which ends the whole load.
                node.ImageIndex = Int32.Parse(value);
            }
            else if (propertyName == XmlNodeTagAtt)
            {
                node.Tag = value;
            }
            else
            {
                mySL.Add(propertyName, value);
            }
        }

        public void CheckSubEntries(TreeNodeCollection nodesCollection, bool state)
        {
            for (int i = 0; i < nodesCollection.Count; i++)
            {
                TreeNode tn = nodesCollection[i];
                // Depth first: a node's descendants get the new state before the node itself.
                this.CheckSubEntries(tn.Nodes, state);
                tn.Checked = state;
            }
        }

        /// <summary>
        /// Pre-order depth-first search returning the first node whose text equals codetext exactly
        /// (case-sensitive), or null if none matches.
        /// </summary>
        public TreeNode FindNode(TreeNodeCollection nodesCollection, String codetext)
        {
            for (int i = 0; i < nodesCollection.Count; i++)
            {
                TreeNode tn = nodesCollection[i];
                if (tn.Text.Equals(codetext))
                {
                    return tn;
                }
                else
                {
                    tn = FindNode(tn.Nodes, codetext);
                    if (tn != null)
                    {
                        return tn;
                    }
                }
            }
            return null;
        }

        public SortedList getAttributes(TreeNode node)
        {
            if (node.Tag == null)
            {
                return null;
            }
            Type objType = node.Tag.GetType();
            // Only a Tag of type SortedList counts, so a Position holding only a Codetext keeps
            // the string Tag "Position" and yields null here.
            if (objType.Name.Equals("SortedList"))
            {
                return ((SortedList)node.Tag);
            }
            return null;
        }
    }
}
