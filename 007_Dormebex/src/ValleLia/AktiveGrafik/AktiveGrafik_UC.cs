/*
 * A Windows Forms control that shows interactive SVG drawings. It reads an XML configuration
 * listing the drawings, parses each SVG file into element arrays, and groups elements that share
 * an ID string into GroupObjects. It then displays one drawing at a time in the embedded view
 * panelhg. Callers use it in order: LoadKonfigurationFuerAktiveGrafik fills m_AGrafikArray,
 * InitialisierenAktiveGrafik builds the element arrays, and DrawPictureInGraphic shows a drawing.
 * The host application subscribes to the events to supply values, edit permissions and texts.
 * Small editors are laid over the drawing and hand the entered value back through
 * GroupObjectEditBoxSchliesen.
 */
using System;
using System.Drawing;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;
using System.Xml;

using Dormebex.NBase.View;
using Dormebex.NBase.Objects;
using Dormebex.Nem_AktiveGrafik.Document;
using Dormebex.Nem_AktiveGrafik.View;
using Dormebex.Nem_AktiveGrafik.SvgElemente;
using Dormebex.Nem_AktiveGrafik.Objects;
using Dormebex.Nem_AktiveGrafik.Constants;
using Dormebex.Resource;

namespace Dormebex.Nem_AktiveGrafik.AktiveGrafik
{
	/// <summary>
	/// Zusammenfassung für AktiveGrafik_UC.
	/// </summary>
	public class AktiveGrafik_UC : System.Windows.Forms.UserControl
	{
		/// <summary>
		/// Several of these delegates take the value by ref so a handler can replace it;
		/// AktGewSatzInPG relies on this by comparing the string before and after the call.
		/// </summary>
		public delegate void WindowStateDelegate(ref string wert);
		public delegate string WindowStateDelegateString(ref string wert);
		public delegate object WindowStateDelegateStringNeu(ref string wert, ref bool editaktiv, ref string[] pd_string);
		public delegate bool WindowStateDelegateExistGroupObject(string wert);
		public delegate void WindowStateDelegate1();
		public delegate int WindowStateDelegateInt(string wert);
		public delegate int WindowStateDelegateInt0();
		public delegate int WindowStateDelegateKoord(int xk, int yk);
		public delegate void WindowStateDelegateTwoStrings(ref string wert1, ref string wert2);

		public delegate bool WindowStateDelegatebool(int index);
		public delegate bool WindowStateDelegatebool0();

		/// <summary>
		/// Raised when Enter is pressed in one of the three inline editors; the handler receives
		/// the editor's text, or "True"/"False" for the check box.
		/// </summary>
		public event WindowStateDelegate GroupObjectEditBoxSchliesen;
		public event WindowStateDelegate AktivierenGewSatzInPG;
		public event WindowStateDelegate1 ZoomMausUp;
		/// <summary>
		/// Older value source; WFuerAktiveGroupObject calls it only when WertFuerGroupObjectNeu has
		/// no subscriber.
		/// </summary>
		public event WindowStateDelegateString WertFuerGroupObject;
		/// <summary>
		/// Preferred value source for a clicked group; besides the value it can set editaktiv and
		/// fill pd_string with choices, which EditierenAktiveGroupObject turns into combo box
		/// items.
		/// </summary>
		public event WindowStateDelegateStringNeu WertFuerGroupObjectNeu;
		public event WindowStateDelegateExistGroupObject InfoIfExistGroupObject;
		public event WindowStateDelegateInt GroupObjectIsClicked;
		/// <summary>
		/// Queried once per group in InitialisierenAktiveGrafik with the group's ID string; the
		/// returned int becomes the group's initial property value, and 0 is used when nobody
		/// subscribes.
		/// </summary>
		public event WindowStateDelegateInt GroupObjectFuerSchnelleingabeWert;
		/// <summary>
		/// Its result is passed to FillBaseArray as the edit mask in DrawPictureInGraphic;
		/// GroupObjectSuchenUndAktivieren raises it but ignores the result.
		/// </summary>
		public event WindowStateDelegateInt0 KnotFuerSchnelleingabeWert;
		public event WindowStateDelegateKoord MausklickKoord;
		public event WindowStateDelegateString SuchenTextFuerKontextMenu;
		/// <summary>
		/// Receives the part of a drawing's dropdown name before the last colon; the returned
		/// number decides whether that drawing's context menu item is shown.
		/// </summary>
		public event WindowStateDelegateInt SuchenLfNrFuerAktiveDDName;
		/// <summary>
		/// Gate checked at the start of most handlers and display methods; with no subscriber the
		/// control treats itself as active.
		/// </summary>
		public event WindowStateDelegatebool0 IsAktiveGraphikAktiv;
		public event WindowStateDelegatebool MausklickOnText;
		public event WindowStateDelegateTwoStrings CheckBoxValueInPropertyGridChange;

		/// <summary>
		/// Filled from the initname attribute of the configuration; the control only stores it and
		/// hands it out.
		/// </summary>
		public string			InitName								//	internes Kürzel fuer den InitName, welcher zu Beginn der Programm gesetzt wird
		{
			get 
			{
				return m_sInitName;
			}
		}
		public AktG_View		AgView									//	View fuer AktiveGrafik
		{
			get
			{
				return panelhg;
			}
		}
		public string			InitDDName								//	internes Kürzel fuer den InitDDName, welcher zu Beginn der Programm gesetzt wird
		{
			get 
			{
				return m_sInitDDName;
			}
		}
		/// <summary>
		/// Written by reference inside FillBaseArray each time DrawPictureInGraphic runs, so it
		/// names the drawing currently shown; cleared by FeldFuerAktiveGrafikLoeschen.
		/// </summary>
		public string			AktiveName								//	internes Kürzel fuer den GrafikName, welcher Default gesetzt wird
		{
			get 
			{
				return m_sAktiveName;
			}
		}
		public string			AktiveDDName							//	internes Kürzel fuer den DropDownName, welcher Default gesetzt wird 
		{
			get 
			{
				return m_sAktiveDDName;
			}
		}
		/// <summary>
		/// True only when the configuration's kontextmenu attribute is exactly "1"; it gates the
		/// right-click menu in panelhg_MouseDown.
		/// </summary>
		public bool				KontextMenuAktiv						//	soll Kontextmenu in Aktiver Grafik aktiv sein ?
		{
			get 
			{
				return m_bKontextMenuAktiv;
			}
		}

		/// <summary>
		/// Hidden from the designer because it is a runtime state: it is true while any of the
		/// three inline editors is visible.
		/// </summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool IsEditing 
		{
			// Gibt an ob aktuell auf AktiveGrafik_UC bzw. auf einem der enthaltenen Kontrollelemente 
			// in einem der Inputfelder geschrieben wird
			get
			{
				if (editbox_aktiv != null && editbox_aktiv.Visible)
					return true;
				if (checkBox_aktiv != null && checkBox_aktiv.Visible)
					return true;
				if (comboBox_aktiv != null && comboBox_aktiv.Visible)
					return true;
				return false;
			}
		}

		/// <summary>
		/// Loaded from the executing assembly under the name "AktG_string"; here it supplies the
		/// caption and text of the message shown when an SVG file cannot be opened.
		/// </summary>
		public		NemStringTable			m_strTable_AktG;			//	resource file
		/// <summary>
		/// Holds AG_Zeichnung entries in configuration order; that order matters because context
		/// menu item indices are mapped straight back to positions in this list.
		/// </summary>
		protected	ArrayList				m_AGrafikArray;				

		protected	string					m_sInitName;				//	InitName, welcher in App gesetzt wird
		protected	string					m_sInitDDName;				//	InitDDName, welcher in App gesetzt wird
		protected	string					m_sAktiveName;				//	AktiveName, Default ist InitName
		protected	string					m_sAktiveDDName;			//	AktiveDDName, Default ist InitDDName
		private		bool					m_bKontextMenuAktiv;		//	soll Kontextmenu in Aktiver Grafik aktiv sein ?

		/// <summary>
		/// Recreated in the constructor and refilled on every right-click, so it never holds stale
		/// items.
		/// </summary>
		private System.Windows.Forms.ContextMenu contextMenu1;

		
		/// <summary>
		/// The drawing surface; the three editors are its child controls, so every editor position
		/// set with SetBounds is relative to this panel.
		/// </summary>
		private Dormebex.Nem_AktiveGrafik.View.AktG_View panelhg;
		private System.Windows.Forms.TextBox editbox_aktiv;
		private System.Windows.Forms.CheckBox checkBox_aktiv;
		private System.Windows.Forms.ComboBox comboBox_aktiv;
		private System.ComponentModel.Container components;

		#region Konstruktor und Destruktor
		//--------------------------------------------------------------------------
		public AktiveGrafik_UC()
		{
			// Dieser Aufruf ist für den Windows Form-Designer erforderlich.
			InitializeComponent();

			// Runs after InitializeComponent, so the panel and editors already exist when the
			// fields get their empty defaults.
			m_AGrafikArray		=	new ArrayList();
			
			m_sInitName			=	String.Empty;
			m_sInitDDName		=	String.Empty;
			m_sAktiveName		=	String.Empty;
			m_sAktiveDDName		=	String.Empty;
			m_bKontextMenuAktiv	=	false;

			// String aus der Resourcedatei holen
			System.Reflection.Assembly assy = System.Reflection.Assembly.GetExecutingAssembly();            
			// A constructor failure here, for example a missing resource, propagates out of the
			// constructor itself.
			m_strTable_AktG = new NemStringTable(assy, "AktG_string");

			contextMenu1 = new System.Windows.Forms.ContextMenu();
		}
            
		//--------------------------------------------------------------------------
		/// <summary>
		/// Die verwendeten Ressourcen bereinigen.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// The designer container is released only on an explicit Dispose, not when called from
			// a finalizer.
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}
			#endregion							//	Konstruktor und Destruktor
		#region Komponenten-Designer generierter Code
		/// <summary> 
		/// Erforderliche Methode für die Designerunterstützung. 
		/// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
		/// </summary>
		private void InitializeComponent()
		{
			this.panelhg = new Dormebex.Nem_AktiveGrafik.View.AktG_View();
			this.comboBox_aktiv = new System.Windows.Forms.ComboBox();
			this.checkBox_aktiv = new System.Windows.Forms.CheckBox();
			this.editbox_aktiv = new System.Windows.Forms.TextBox();
			this.panelhg.SuspendLayout();
			this.SuspendLayout();
			// 
			// panelhg
			// 
			this.panelhg.Anchor = ((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
				| System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right;
			this.panelhg.BackColor = System.Drawing.Color.White;
			this.panelhg.Controls.Add(this.comboBox_aktiv);
			this.panelhg.Controls.Add(this.checkBox_aktiv);
			this.panelhg.Controls.Add(this.editbox_aktiv);
			this.panelhg.Location = new System.Drawing.Point(0, 0);
			this.panelhg.Name = "panelhg";
			this.panelhg.RectBuildingImage = new System.Drawing.Rectangle(0, 0, 0, 0);
			this.panelhg.Size = new System.Drawing.Size(304, 232);
			this.panelhg.TabIndex = 3;
			this.panelhg.MouseDown += new System.Windows.Forms.MouseEventHandler(this.panelhg_MouseDown);
			// 
			// comboBox_aktiv
			// 
			this.comboBox_aktiv.Enabled = false;
			this.comboBox_aktiv.Location = new System.Drawing.Point(16, 104);
			this.comboBox_aktiv.Name = "comboBox_aktiv";
			this.comboBox_aktiv.Size = new System.Drawing.Size(150, 21);
			this.comboBox_aktiv.TabIndex = 2;
			this.comboBox_aktiv.Visible = false;
			this.comboBox_aktiv.KeyDown += new System.Windows.Forms.KeyEventHandler(this.comboBox_aktiv_Key);
			this.comboBox_aktiv.KeyUp += new System.Windows.Forms.KeyEventHandler(this.comboBox_aktiv_Key);
			this.comboBox_aktiv.Leave += new System.EventHandler(this.editbox_aktiv_Leave);
			// 
			// checkBox_aktiv
			// 
			this.checkBox_aktiv.Enabled = false;
			this.checkBox_aktiv.Location = new System.Drawing.Point(16, 64);
			this.checkBox_aktiv.Name = "checkBox_aktiv";
			this.checkBox_aktiv.Size = new System.Drawing.Size(64, 24);
			this.checkBox_aktiv.TabIndex = 1;
			this.checkBox_aktiv.Text = "ja/nein";
			this.checkBox_aktiv.Visible = false;
			this.checkBox_aktiv.KeyUp += new System.Windows.Forms.KeyEventHandler(this.checkBox_aktiv_Key);
			this.checkBox_aktiv.KeyDown += new System.Windows.Forms.KeyEventHandler(this.checkBox_aktiv_Key);
			this.checkBox_aktiv.Leave += new System.EventHandler(this.editbox_aktiv_Leave);
			// 
			// editbox_aktiv
			// 
			this.editbox_aktiv.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.editbox_aktiv.Enabled = false;
			this.editbox_aktiv.Location = new System.Drawing.Point(16, 24);
			this.editbox_aktiv.Name = "editbox_aktiv";
			this.editbox_aktiv.Size = new System.Drawing.Size(48, 20);
			this.editbox_aktiv.TabIndex = 0;
			this.editbox_aktiv.Text = "";
			this.editbox_aktiv.Visible = false;
			this.editbox_aktiv.KeyDown += new System.Windows.Forms.KeyEventHandler(this.editbox_aktiv_Key);
			this.editbox_aktiv.Leave += new System.EventHandler(this.editbox_aktiv_Leave);
			this.editbox_aktiv.KeyUp += new System.Windows.Forms.KeyEventHandler(this.editbox_aktiv_Key);
			// 
			// AktiveGrafik_UC
			// 
			this.Controls.Add(this.panelhg);
			this.Name = "AktiveGrafik_UC";
			this.Size = new System.Drawing.Size(304, 232);
			this.panelhg.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion							//	Komponenten-Designer generierter Code

		/// <summary>
		/// An empty background path and a null filter list mean every drawing entry of the
		/// configuration is kept.
		/// </summary>
		public void LoadKonfigurationFuerAktiveGrafik(String konfigName, String SVGpath)
			//	Laden der Konfigurationsdatei fuer Aktive Grafik, ohne die Zeichnungen einzuschraenken
		{
			LoadKonfigurationFuerAktiveGrafik(konfigName, SVGpath, String.Empty, null);
		}

		/// <summary>
		/// Only entries whose idname appears in svg_list are kept; an empty list keeps none.
		/// </summary>
		public void LoadKonfigurationFuerAktiveGrafik(String konfigName, String SVGpath, ArrayList svg_list)
			//	Laden der Konfigurationsdatei fuer Aktive Grafik, wobei die Zeichnungen aus der Liste in der Konfig-Datei
			//	sind, welche in svg_list uebergeben werden
		{
			LoadKonfigurationFuerAktiveGrafik(konfigName, SVGpath, String.Empty, svg_list);
		}

		/// <summary>
		/// Expects a root element "configuration" whose "AktiveGrafik" children carry initname,
		/// initddname and kontextmenu, and whose grandchildren describe one drawing each. Every
		/// failure, including a missing root element or an unreadable file, reaches the caller as
		/// an exception.
		/// </summary>
		public void LoadKonfigurationFuerAktiveGrafik(String konfigName, String SVGpath, String BCKPictPath, ArrayList svg_list)
			//	Laden der Konfigurationsdatei fuer Aktive Grafik, wobei die Zeichnungen aus der Liste in der Konfig-Datei
			//	sind, welche in svg_list uebergeben werden. Ausserdem ist es moeglich fuer jede Zeichnung ein Background
			//	Bild zu definieren, welches unter der Zeichnung gezeichnet wird. Der Pfad dafuer wird im BCKPictPath definiert
			//	und der Dateiname wird in der Konfigurationsdatei gesetzt
		{
			try
			{
				XmlDocument doc = new XmlDocument();
				doc.Load(konfigName);
				// SelectSingleNode returns null when the root is not named "configuration", and
				// the next line then throws.
				XmlNode NodeConfig = doc.SelectSingleNode("configuration");
				XmlNodeList nodelist = NodeConfig.ChildNodes;

				// Clearing first means a second load replaces the drawing list instead of
				// appending to it, and the active names and any shown document are reset too.
				FeldFuerAktiveGrafikLoeschen();	//	Feld der AktiverGrafik loeschen

				for (int i = 0; i < nodelist.Count; i++)
				{
					if (nodelist[i].Name == "AktiveGrafik")
					{
						XmlNodeList AGNodeList = nodelist[i].ChildNodes;

						XmlAttribute AGAttributenItem;
						// When several AktiveGrafik elements exist, each one that carries the
						// attribute overwrites the value set by an earlier one.
						AGAttributenItem = nodelist[i].Attributes["initname"];
						if (AGAttributenItem != null)
							m_sInitName = AGAttributenItem.Value;
						AGAttributenItem = nodelist[i].Attributes["initddname"];
						if (AGAttributenItem != null)
							m_sInitDDName = AGAttributenItem.Value;

						// Reset for every AktiveGrafik element, so only the last such element
						// decides whether the context menu is enabled.
						m_bKontextMenuAktiv	=	false;
						AGAttributenItem = nodelist[i].Attributes["kontextmenu"];
						if (AGAttributenItem != null && AGAttributenItem.Value.ToString() == "1")
							m_bKontextMenuAktiv	=	true;


						for (int j = 0; j < AGNodeList.Count; j++)
						{
							// Non-element nodes such as comments or whitespace text have no
							// attribute collection and are skipped here.
							if (AGNodeList[j].Attributes == null)
								continue;

							AG_Zeichnung agz = new AG_Zeichnung();

							AGAttributenItem = AGNodeList[j].Attributes["idname"];
							if (AGAttributenItem != null)
								agz.AG_IDName = AGAttributenItem.Value;

							AGAttributenItem = AGNodeList[j].Attributes["aliasidname"];
							if (AGAttributenItem != null)
								agz.AG_AliasIDName = AGAttributenItem.Value;

							AGAttributenItem = AGNodeList[j].Attributes["idstring"];
							if (AGAttributenItem != null)
								agz.AG_IDString = AGAttributenItem.Value;

							AGAttributenItem = AGNodeList[j].Attributes["idddname"];
							if (AGAttributenItem != null)
								agz.AG_IDddName = AGAttributenItem.Value;

							AGAttributenItem = AGNodeList[j].Attributes["filename"];
							if (AGAttributenItem != null)
								agz.AG_DateiName = SVGpath + @"\" + AGAttributenItem.Value;

							AGAttributenItem = AGNodeList[j].Attributes["groupname"];
							if (AGAttributenItem != null)
								agz.AG_GroupName = AGAttributenItem.Value;

							AGAttributenItem = AGNodeList[j].Attributes["bckpicture"];
							// With the short overloads BCKPictPath is empty, so the stored name is
							// just the file name behind a leading backslash.
							if (AGAttributenItem != null)
								agz.AG_BckPictName = BCKPictPath + @"\" + AGAttributenItem.Value;

							AGAttributenItem = AGNodeList[j].Attributes["text"];
							if (AGAttributenItem != null)
								agz.AG_KontextMenu_Text = AGAttributenItem.Value;

							// Scans all top-level children of the configuration for a replacement
							// ID string for this drawing. Inside ErweiterbareObjekt elements a
							// child whose eoname equals the drawing's idname supplies eoagname.
							// Any other top-level element, AktiveGrafik ones included, supplies
							// agname when its idname matches.
							agz.AG_IDString_neu = "";
							//	erweiterbare Objekte mit neuer name aus erweiterbaren Objekten holen
							for (int k = 0; k < nodelist.Count; k++)
							{
								if (nodelist[k].Name == "ErweiterbareObjekt")
								{
									XmlNodeList ExtObjectNodeList = nodelist[k].ChildNodes;
									for (int l = 0; l < ExtObjectNodeList.Count; l++)
									{
										XmlAttribute ExtObjectsItem;
										ExtObjectsItem = ExtObjectNodeList[l].Attributes != null ? ExtObjectNodeList[l].Attributes["eoname"] : null;
										if (ExtObjectsItem != null && agz.AG_IDName == ExtObjectsItem.Value.ToString())
										{
											XmlAttribute NewItem;
											NewItem		= ExtObjectNodeList[l].Attributes["eoagname"];
											if (NewItem != null)
											{
												agz.AG_IDString_neu		= NewItem.Value.ToString();
												// This break leaves only the loop over the
												// ErweiterbareObjekt children, so a later top-level
												// match can still overwrite the value found here.
												break;
											}
										}
									}
								}
								else
								{
									//	sonst Eintraege fuer AG holen
									XmlAttribute ExtAGsItem;
									ExtAGsItem	= nodelist[k].Attributes != null ? nodelist[k].Attributes["idname"] : null;
									if (ExtAGsItem != null && agz.AG_IDName == ExtAGsItem.Value.ToString())
									{
										XmlAttribute NewItem;
										NewItem		= nodelist[k].Attributes["agname"];
										if (NewItem != null)
										{
											agz.AG_IDString_neu		= NewItem.Value.ToString();
											// This break ends the whole scan, so the first
											// matching non-ErweiterbareObjekt element decides.
											break;
										}
									}
								}
							}
							//	ueberpruefen ob dieser SVG-Eintrag geladen werden sollte
							bool GrafikEinsetzen = true;
							// A null list keeps every entry; otherwise the entry is kept only if
							// an element of the list, cast to string, equals its idname, so the
							// list must contain strings only.
							if (svg_list != null)
							{
								GrafikEinsetzen = false;
								for (int m = 0; m < svg_list.Count; m++)
								{
									if ((string)svg_list[m] == agz.AG_IDName)
									{
										GrafikEinsetzen = true;
										break;
									}
								}
							}
							if (GrafikEinsetzen)
								m_AGrafikArray.Add(agz);
						}                    
					}
				}
				// Drops the reference to the parsed configuration; the collected AG_Zeichnung
				// entries hold only copied strings.
				doc = null;
			}
			catch(Exception exc)
			{
				throw exc;
			}
		}
		//--------------------------------------------------------------------------
		public void InitialisierenAktiveGrafik(NemStringTable strtab_PG)
		//	Aktive Grafik initialisieren
		{
			// Builds the element arrays first, then replaces the texts of Text objects with
			// strings from strtab_PG. It looks at top-level texts and texts one level inside each
			// GroupObject, not deeper.
			InitialisierenAktiveGrafik();
			//	Text in GroupObjecten mit Ueberschrift aus resource tabelle aufbauen
			for (int k = 0; k < m_AGrafikArray.Count; k++)
			{
				AG_Zeichnung tmpGrafik = (AG_Zeichnung)m_AGrafikArray[k];

				for (int i = 0; i < tmpGrafik.AG_BaseArray.Count; i++)
				{
					if(tmpGrafik.AG_BaseArray[i] is Text)
					{
						TextNachStringTableEinfuelen((Text)tmpGrafik.AG_BaseArray[i], strtab_PG);
					}
					if(tmpGrafik.AG_BaseArray[i] is GroupObject)
					{
						//	in GroupObject_Texten nachsehen
						GroupObject agtemp = (GroupObject)tmpGrafik.AG_BaseArray[i];
		
						for (int j = 0; j < agtemp.GroupObjectArray.Count; j++)
						{
							if(agtemp.GroupObjectArray[j] is Text)
							{
								TextNachStringTableEinfuelen((Text)agtemp.GroupObjectArray[j], strtab_PG);
							}
						}

					}
				}
			}

		}
		//--------------------------------------------------------------------------
		public void TextNachStringTableEinfuelen(Text atext, NemStringTable strtab_PG)
		{
			// Texts without an object ID keep their SVG text.
			if (atext.ID_Object == String.Empty)
				return;
			string AssyName = strtab_PG.GetString(atext.ID_Object);
			// When the lookup returns the ID itself, an existing text is kept and only an empty
			// text is filled with the ID; any other result replaces the text.
			if (AssyName == atext.ID_Object)
			{
				if (atext.AktText == String.Empty)
					atext.AktText = AssyName;
			}
			else
				atext.AktText = AssyName;
		}
		//--------------------------------------------------------------------------
		public void InitialisierenAktiveGrafik()
		//	Aktive Grafik initialisieren
		{
			// For each drawing the SVG file is parsed into temporary arrays. Elements without an
			// ID string are copied into the drawing as standalone elements; elements with one are
			// renamed if needed and then gathered into GroupObjects. Exceptions other than a
			// failed file open reach the caller.
			try
			{
				// A fresh document used only to run transl on the parsed elements and to supply
				// its colors for the new groups, not the document shown in panelhg.
				AktG_Doc			AGDoc = new AktG_Doc();

				for (int i = 0; i < m_AGrafikArray.Count; i++)
				{
					AG_Zeichnung tmpGrafik = (AG_Zeichnung)m_AGrafikArray[i];
			
					SVGTransfomElement AGtransform		= new SVGTransfomElement();
					String	filename					= tmpGrafik.AG_DateiName;
					BaseArray svgtempBaseArray			= new BaseArray();
					Hashtable svgtemphtBaseArray		= new Hashtable();
					//	SVGDokumentInBaseArray gibt ErrorCode 0 oder 1 zurueck
					try
					{
						// transl is applied only when the parser returns 0; on any other code the
						// parsed elements are still processed without it.
						if (AGtransform.SVGDokumentInBaseArray(filename, ref svgtempBaseArray, ref svgtemphtBaseArray) == 0)
						{
							AGDoc.transl(ref svgtempBaseArray);
						}
					}
					catch(SVGFileOpenFailure)
					{
						string AssyName		= m_strTable_AktG.GetString("AKTG_STR_0002", filename);
						string AssyName1	= m_strTable_AktG.GetString("AKTG_STR_0001");
						MessageBox.Show(AssyName, AssyName1, MessageBoxButtons.OK, MessageBoxIcon.Stop);
						// The drawing is skipped before its arrays are cleared, so a drawing whose
						// file cannot be opened keeps whatever elements it had before.
						continue;
					}
					catch(Exception exc)
					{
						throw exc;
					}
					// Cleared here, after a successful parse, so calling this method again
					// rebuilds each drawing rather than appending duplicate elements.
					tmpGrafik.AG_BaseArray.Clear();
					tmpGrafik.AG_htBaseArray.Clear();

					//	Bereich um den man mit der Maus klicken kann gleichmaessig gestalten
					//	Bereich in GroupObject oder Text verschaffen
					for(int j = 0; j < svgtempBaseArray.Count; j++)
					{
						// First pass: elements with an empty ID string are copied as standalone
						// elements; only the five listed types are handled and other types are
						// dropped.
						if(((CBase)svgtempBaseArray[j]).IDstring == "")
						{
							if (svgtempBaseArray[j] is Circle)
							{
								Circle ag = new Circle((Circle)svgtempBaseArray[j]);
									tmpGrafik.AG_BaseArray.Add(ag);
									tmpGrafik.AddHtBaseArray(ag);
							}
							else if (svgtempBaseArray[j] is Line)
							{
								Line ag = new Line((Line)svgtempBaseArray[j]);
									tmpGrafik.AG_BaseArray.Add(ag);
									tmpGrafik.AddHtBaseArray(ag);
							}
							else if (svgtempBaseArray[j] is Polyline)
							{
								Polyline ag = new Polyline((Polyline)svgtempBaseArray[j]);
									tmpGrafik.AG_BaseArray.Add(ag);
									tmpGrafik.AddHtBaseArray(ag);
							}
							else if (svgtempBaseArray[j] is Text)
							{
								Text ag = new Text((Text)svgtempBaseArray[j]);
								tmpGrafik.AG_BaseArray.Add(ag);
								tmpGrafik.AddHtBaseArray(ag);
							}
							else if (svgtempBaseArray[j] is CheckBoxObj)
							{
								CheckBoxObj ag = new CheckBoxObj((CheckBoxObj)svgtempBaseArray[j]);
								tmpGrafik.AG_BaseArray.Add(ag);
								tmpGrafik.AddHtBaseArray(ag);
							}
						}
						else
						{
							//	ggfs. sonst idstring mit alten gelesenen Zeichnung austauchen 
							string tmpIDstring = ((CBase)svgtempBaseArray[j]).IDstring;

							if (tmpGrafik.AG_IDString_neu != "")
							{
								// Replaces every occurrence of the configured ID string with the
								// new one, for example "pumpe_1" becomes "pumpe_2" when
								// AG_IDString is "pumpe" and AG_IDString_neu is "pumpe_2".
								// String.Replace rejects an empty search string, so AG_IDString
								// must be set whenever a new name is configured.
								string newstr = tmpIDstring.Replace(tmpGrafik.AG_IDString, tmpGrafik.AG_IDString_neu);
								((CBase)svgtempBaseArray[j]).IDstring = newstr;
							}
						}
					}
			
					//	GroupObjecte bilden des zeichbare, aktive objekte
					for(int k = 0; k < svgtempBaseArray.Count; k++)
					{
						if (((CBase)svgtempBaseArray[k]).IDstring != "")
						{
							string tmpIDstring = ((CBase)svgtempBaseArray[k]).IDstring;
							int MLProperty		= 0;
							if (GroupObjectFuerSchnelleingabeWert != null)
								MLProperty		= GroupObjectFuerSchnelleingabeWert(tmpIDstring);

							// The group gets the passive and active colors of the temporary
							// document, that is its default colors.
							GroupObject grob = new GroupObject(AGDoc.Color_passiv, AGDoc.Color_aktiv, tmpIDstring, MLProperty);
		
							// Starting at k includes the current element itself, whose ID string
							// is then cleared like the others.
							for (int n = k; n < svgtempBaseArray.Count; n++)
							{
								if(tmpIDstring == ((CBase)svgtempBaseArray[n]).IDstring)
								{
									if (svgtempBaseArray[n] is Circle)
									{
										Circle ag = new Circle((Circle)svgtempBaseArray[n]);
										ag.SelColor = AGDoc.Color_aktiv ;
										grob.AddCircle(ag);
									}
									else if(svgtempBaseArray[n] is Line)
									{
										Line ag = new Line((Line)svgtempBaseArray[n]);
										ag.SelColor = AGDoc.Color_aktiv ;
										grob.AddLine(ag);
									}
									else if(svgtempBaseArray[n] is Polyline)
									{
										Polyline ag = new Polyline((Polyline)svgtempBaseArray[n]);
										ag.SelColor = AGDoc.Color_aktiv ;
										grob.AddPolyline(ag);
									}
									else if(svgtempBaseArray[n] is Text)
									{
										Text ag = new Text((Text)svgtempBaseArray[n]);
										ag.SelColor = AGDoc.Color_aktiv ;
										grob.AddText(ag);
										
										// Texts and check boxes are also registered by their
										// object ID in the group's lookup table, which
										// TextErsetzen and ChangeCheckBoxStatus use to find them.
										grob.AddHtGroupObjectArray(ag.ID_Object);
									}
									else if(svgtempBaseArray[n] is CheckBoxObj)
									{
										CheckBoxObj ag = new CheckBoxObj((CheckBoxObj)svgtempBaseArray[n]);
										ag.SelColor = AGDoc.Color_aktiv ;
										grob.AddCheckBox(ag);
										
										grob.AddHtGroupObjectArray(ag.ID_Object);
									}
									((CBase)svgtempBaseArray[n]).IDstring = "";
								}
							}
							tmpGrafik.AG_BaseArray.Add(grob);
							tmpGrafik.AddHtBaseArray(grob);
						}
					}
					// The temporary arrays are emptied; the drawing now holds only the copies made
					// above.
					svgtempBaseArray.Clear();
					svgtemphtBaseArray.Clear();
				}		
			}
			catch(Exception exc)
			{
				throw exc;
			}
		}
		//--------------------------------------------------------------------------
		public void DrawPictureInGraphic(string idname, string idddname)
		//	Zeichnung in Aktive Grafik darstellen	
		{
			// Shows a drawing: closes any open editor and asks for the edit mask. An alias
			// replaces the requested name. The document is created on the first call and reused
			// later. FillBaseArray selects the drawing and writes the active names back by
			// reference.
			if (FensterFuerAktiveGraphikIsAktiv() == false)				//	falls Fenster von Event "IsAktiveGraphikAktiv" geschlossen
				return;

			editbox_schiesen();

			//	Feststellen ob editierbar
			int	MaskEditierbar		= 0;
			if (KnotFuerSchnelleingabeWert != null)
				MaskEditierbar		= KnotFuerSchnelleingabeWert();

			// The alias is looked up for the requested idname, and when found it replaces the
			// requested idname.
			string aliasname	=	FindAliasNameForKnownSVGID(idname);
			if (aliasname		!=	String.Empty)
				idname			=	aliasname;

			if (panelhg.Document == null)
			{
				// On the first call a document is created and panelhg is registered as its view
				// before the document is assigned, so UpdateAllViews reaches the panel.
				AktG_Doc agd		=	new AktG_Doc();
				agd.m_ViewList.Add(panelhg);
				panelhg.Document	=	agd;

				panelhg.Document.FillBaseArray(idname, idddname, ref m_sAktiveName, ref m_sAktiveDDName, ref m_AGrafikArray, MaskEditierbar);
				panelhg.Document.UpdateAllViews(null);
			}
			else
			{
				// Resetting the selected group to -1 before refilling keeps an index from the
				// previous drawing from pointing into the new element array.
				panelhg.Document.IndselGroupObject	=	-1;
				panelhg.Document.FillBaseArray(idname, idddname, ref m_sAktiveName, ref m_sAktiveDDName, ref m_AGrafikArray, MaskEditierbar);
				panelhg.Document.UpdateAllViews(null);
			}
			// Clears any selection in the view and repaints at once, so the new drawing appears
			// without waiting for the next paint.
			panelhg.DeselectAll(true);
			panelhg.Refresh();
			return;		
		}
		//--------------------------------------------------------------------------
		public string	FindAliasNameForKnownSVGID(string idname)
		{
			// Returns the alias of the first drawing with this idname that has one, or an empty
			// string when none matches.
			string aliasname = String.Empty;
			for (int k = 0; k < m_AGrafikArray.Count; k++)
			{
				AG_Zeichnung tmpGrafik = (AG_Zeichnung)m_AGrafikArray[k];
				if (tmpGrafik.AG_IDName == idname && tmpGrafik.AG_AliasIDName != String.Empty)
				{
					aliasname = tmpGrafik.AG_AliasIDName;					
					break;
				}
			}
			return aliasname;
		}
		//--------------------------------------------------------------------------
		public void SetDefaultColorForGODef()
			//	Farben fuer neu definierte GO Defaultfarben setzen
		{
			// Has no effect before the first DrawPictureInGraphic, because only then does the
			// document exist.
			if (panelhg.Document != null)
				panelhg.Document.SetDefaultColor();
		}
		//--------------------------------------------------------------------------
		public void SetColorForGODef(Color pas, Color fill_pas, Color akt, Color fill_akt, 
									Color akt_schn, Color fill_akt_schn)
			//	Farben fuer neue GO Defaultfarben initialisieren
		{
			// Like SetDefaultColorForGODef, it only acts on an existing document, so it must be
			// called after a drawing has been shown.
			if (panelhg.Document != null)
			{
				panelhg.Document.Color_passiv							=	pas;
				panelhg.Document.Color_fill_passiv						=	fill_pas;
				panelhg.Document.Color_aktiv							=	akt;
				panelhg.Document.Color_fill_aktiv						=	fill_akt;
				panelhg.Document.Color_aktiv_schnelleing				=	akt_schn;
				panelhg.Document.Color_fill_aktiv_schnelleing			=	fill_akt_schn;
			}
		}
		//--------------------------------------------------------------------------
		public bool ZeichnungenFuerAktiveGrafikDefiniert()
			//	werden Zeichnungen fuer aktiv Grafik definiert ?
		{
			// Returns false when no drawing entries are loaded.
			bool ret				=	true;

			if (m_AGrafikArray		==	null)
				ret					=	false;

			if (m_AGrafikArray.Count	==	0)
				ret					=	false;

			return ret;
		}
		//--------------------------------------------------------------------------
		public void PropertyForGODefine_All(ArrayList name_list, int eigensch, string ident, bool aktual)
			//	setzt die Eigenschaft eines GO in der Grafik, Name aus Array name_list, falls name_list != null
			//	falls ident == String.Empty, in alle aktive Svg-Grafiken, sonst in aktive Svg_Grafik, mit Property-ID
		{
			// Overwrites the whole property value of the matching groups. An empty ident means all
			// drawings, otherwise only the drawing whose idname equals ident. A null name_list
			// means all groups, otherwise only groups whose Mlname is listed; non-string entries
			// are ignored.
			for (int k = 0; k < m_AGrafikArray.Count; k++)
			{
				AG_Zeichnung tmpGrafik = (AG_Zeichnung)m_AGrafikArray[k];
				if (ident == tmpGrafik.AG_IDName || ident == String.Empty)
				{
					for (int i = 0; i < tmpGrafik.AG_BaseArray.Count; i++)
					{
						if (tmpGrafik.AG_BaseArray[i] is GroupObject)
						{
							GroupObject agtemp	=	(GroupObject)tmpGrafik.AG_BaseArray[i];
							if (name_list == null)
								agtemp.GO_Property	=	eigensch;
							else
							{
								for (int j = 0; j < name_list.Count; j++)
								{
									if (name_list[j] is string)
									{
										if ((string)name_list[j] == agtemp.Mlname)
										{
											agtemp.GO_Property	=	eigensch;
											break;
										}
									}
								}
							}
						}
					}
				}
			}

			// aktual redraws the active drawing through DrawPictureInGraphic using the stored
			// active names.
			if (aktual)
				DrawPictureInGraphic(m_sAktiveName, m_sAktiveDDName);
		}
		//--------------------------------------------------------------------------
		public void PropertyForGODefine_Selected(ArrayList name_list, int eigensch, bool add, string ident, bool aktual)
			//	setzt die Eigenschaft eines GO in der Grafik, Name aus Array name_list, falls name_list != null
			//	falls ident == String.Empty, in alle aktive Svg-Grafiken, sonst in aktive Svg_Grafik, mit Property-ID
			//	add = true, fuegt Eigenschaft(en) hinzu, sonst entfernt die
		{
			// Changes single bits instead of the whole value. eigensch is split into 1-based bit
			// positions: 5, binary 101, gives positions 1 and 3, and SetnbitML_Property is called
			// for each with add. A value of 0 returns at once without touching anything. A
			// negative value includes position 32.
			int[] bytebetrachte		= {eigensch};
			BitArray ba				= new BitArray(bytebetrachte);
			ArrayList selarray		= new ArrayList();
			for (int s = 0; s < ba.Count; s++)
			{
				if (ba[s])
					selarray.Add(s + 1);
			}
			if (selarray.Count == 0)
				return;

			// Drawing and group selection work as in PropertyForGODefine_All: an empty ident
			// selects all drawings and a null name_list selects all groups.
			for (int k = 0; k < m_AGrafikArray.Count; k++)
			{
				AG_Zeichnung tmpGrafik = (AG_Zeichnung)m_AGrafikArray[k];
				if (ident == tmpGrafik.AG_IDName || ident == String.Empty)
				{
					for (int i = 0; i < tmpGrafik.AG_BaseArray.Count; i++)
					{
						if (tmpGrafik.AG_BaseArray[i] is GroupObject)
						{
							GroupObject agtemp	=	(GroupObject)tmpGrafik.AG_BaseArray[i];
							if (name_list == null)
							{
								for (int b = 0; b < selarray.Count; b++)
									agtemp.SetnbitML_Property((int)selarray[b], add);
							}
							else
							{
								for (int j = 0; j < name_list.Count; j++)
								{
									if (name_list[j] is string)
									{
										if ((string)name_list[j] == agtemp.Mlname)
										{
											for (int b = 0; b < selarray.Count; b++)
												agtemp.SetnbitML_Property((int)selarray[b], add);
											break;
										}
									}
								}
							}
						}
					}
				}
			}

			if (aktual)
				DrawPictureInGraphic(m_sAktiveName, m_sAktiveDDName);
		}
		//--------------------------------------------------------------------------
		public void FeldFuerAktiveGrafikLoeschen()
		//	Feld der aktiven Grafik loeschen
		{
			// Empties the drawing list and the active names, and clears the shown document's
			// contents when a document exists.
			m_AGrafikArray.Clear();
			m_sAktiveName		=	String.Empty;
			m_sAktiveDDName		=	String.Empty;
			
			if (panelhg.Document != null)
				panelhg.Document.DeleteContents();
		}
		//--------------------------------------------------------------------------
		public int GrafikArrayCount()
			//	Anzahl Elemente in GrafikArray zurueckgeben
		{
			return m_AGrafikArray.Count;
		}
		//--------------------------------------------------------------------------
		public void AddNeuZeichnungInFeld(AG_Zeichnung agz)
			//	neue Zeichnung hinzufuegen	
		{
			m_AGrafikArray.Add(agz);
		}
		//--------------------------------------------------------------------------
		public AG_Zeichnung	nteZeichnungenInFeld(int lfnr)
			//	Zeichnung im Feld zurueck geben
		{
			// Returns null for an index outside the list instead of throwing.
			if (lfnr < 0 || lfnr >= m_AGrafikArray.Count)
				return null;

			AG_Zeichnung	agz	=	(AG_Zeichnung)m_AGrafikArray[lfnr]; 
			return agz;
		}
		//--------------------------------------------------------------------------
		public void GroupObjectSuchenUndAktivieren(string name)
			//	GroupObject in aktiver Grafik suchen und aktivieren
		{
			// Looks for the first group in the shown document whose Mlname equals name and whose
			// property lacks the GO_PROP_NICHT_ZEICHNEN flag, and selects it. When nothing
			// matches, the selection stays as it was.
			if (FensterFuerAktiveGraphikIsAktiv() == false)				//	falls Fenster von Event "IsAktiveGraphikAktiv" geschlossen
				return;

			if (KnotFuerSchnelleingabeWert != null)
				KnotFuerSchnelleingabeWert();

			if (panelhg.Document != null)
			{
				for (int k = 0; k < panelhg.Document.GetBaseArray().Count; k++)
				{
					if (panelhg.Document.GetBaseArray()[k] is GroupObject)
					{
						string	agtemp	=	((GroupObject)panelhg.Document.GetBaseArray()[k]).Mlname;
						if (agtemp == name)
						{
							int	agprop	=	((GroupObject)panelhg.Document.GetBaseArray()[k]).GO_Property;
							// A group marked with this flag is passed over, and the search goes on
							// to a later group with the same name.
							if ((agprop & (int)GroupObjectProperty.GO_PROP_NICHT_ZEICHNEN) == 0)
							{
								GroupObjectAktivieren(k);
								return;
							}
						}
					}
				}
			}
		}
		//--------------------------------------------------------------------------
		public void GroupObjectAktivieren(int indselmassl)
			//	GroupObject in aktiver Groppe aktivieren
		{
			// The index refers to the shown document's base array, not to a drawing in
			// m_AGrafikArray.
			if (FensterFuerAktiveGraphikIsAktiv() == false)				//	falls Fenster von Event "IsAktiveGraphikAktiv" geschlossen
				return;

			if (panelhg.Document != null)
			{
				panelhg.Document.IndselGroupObject	=	indselmassl;
				panelhg.DeselectAll(true);
				panelhg.Refresh();
			}
		}
		//--------------------------------------------------------------------------
		public void DeaktivierenAktiveGrafik()
			//	in aktiver Groppe SelGO auf -1 setzen, kein Objekt ist zomit aktiv
		{
			// Unlike GroupObjectAktivieren, this does not consult IsAktiveGraphikAktiv.
			if (panelhg.Document != null)
			{
				panelhg.Document.IndselGroupObject	=	-1;
				panelhg.DeselectAll(true);
				panelhg.Refresh();
			}
		}
		//--------------------------------------------------------------------------
		public int EditierenAktiveGroupObject(object aktwert, int xk, int yk, int pos, string[] pd_string)
		{
			// Only the panel width, lp.X - fp.X, is used below; it keeps an editor from running
			// past the panel's right edge.
			Point panelhgpt = panelhg.Location;
			Point fp = new Point(panelhgpt.X, panelhg.Location.Y);
			Point lp = new Point(fp.X + panelhg.Width, fp.Y + panelhg.Height);

			// A bool value opens the check box. A non-empty pd_string opens the combo box with
			// those choices. Otherwise integers, doubles and strings open the text box, and other
			// types open no editor. A bool with choices opens both check box and combo box. The
			// offset is always computed from the text box size, whichever editor is placed.
			if (aktwert is bool)
			{
				int deltax = 0;
				int deltay = 0;
				
				CalculateInputPointForAktiveGroupObject(editbox_aktiv.Width, editbox_aktiv.Height, pos, ref deltax, ref deltay);

				int xlen = xk - deltax;
				// Horizontal clamping, for example: click at x 290, panel width 304, text box
				// width 48 and centered anchor give deltax 24 and xlen 266. For the 150-wide combo
				// box 266 + 150 exceeds 304, so xlen becomes 154. The vertical position is not
				// clamped.
				if (xlen + checkBox_aktiv.Width > (lp.X - fp.X))
					xlen = (lp.X - fp.X) - checkBox_aktiv.Width;
				if (xlen < 0)
					xlen = 0;

				checkBox_aktiv.SetBounds(xlen, yk - deltay, checkBox_aktiv.Width, checkBox_aktiv.Height);
				checkBox_aktiv.Visible			= true;
				checkBox_aktiv.Enabled			= true;
				checkBox_aktiv.Checked			= (bool)aktwert;
				checkBox_aktiv.Focus();
			}

			if (pd_string != null && pd_string.Length > 0)
			{
				int deltax = 0;
				int deltay = 0;
				
				CalculateInputPointForAktiveGroupObject(editbox_aktiv.Width, editbox_aktiv.Height, pos, ref deltax, ref deltay);

				int xlen = xk - deltax;
				if (xlen + comboBox_aktiv.Width > (lp.X - fp.X))
					xlen = (lp.X - fp.X) - comboBox_aktiv.Width;
				if (xlen < 0)
					xlen = 0;

				comboBox_aktiv.SetBounds(xlen, yk - deltay, comboBox_aktiv.Width, comboBox_aktiv.Height);
				comboBox_aktiv.Visible			= true;
				comboBox_aktiv.Enabled			= true;
				comboBox_aktiv.Items.Clear();
				for (int i = 0; i < pd_string.Length; i++)
					comboBox_aktiv.Items.Add(pd_string[i]);
				// The current value is put into the text part, so it is shown even when it is not
				// one of the listed choices.
				comboBox_aktiv.Text				=  aktwert.ToString();
				comboBox_aktiv.Focus();
			}
			else if (aktwert is Int16 || aktwert is Int32 || aktwert is Int64 || aktwert is string || aktwert is double)
			{
				int deltax = 0;
				int deltay = 0;
				
				CalculateInputPointForAktiveGroupObject(editbox_aktiv.Width, editbox_aktiv.Height, pos, ref deltax, ref deltay);

				int xlen = xk - deltax;
				if (xlen + editbox_aktiv.Width > (lp.X - fp.X))
					xlen = (lp.X - fp.X) - editbox_aktiv.Width;
				if (xlen < 0)
					xlen = 0;

				editbox_aktiv.SetBounds(xlen, yk - deltay, editbox_aktiv.Width, editbox_aktiv.Height);
				editbox_aktiv.Visible			= true;
				editbox_aktiv.Enabled			= true;
				editbox_aktiv.Text				=  aktwert.ToString();
				// The whole text is selected, so typing replaces the old value.
				editbox_aktiv.SelectAll();
				editbox_aktiv.Focus();
			}
			return 0;
		}
		//--------------------------------------------------------------------------
		public void SetNewEditBoxPosition(int xk, int yk, int pos)
		{
			// Only the text box can be moved; when it is hidden the call does nothing. Placement
			// and clamping match EditierenAktiveGroupObject.
			if (editbox_aktiv.Visible == false)
				return;

			Point panelhgpt = panelhg.Location;
			Point fp = new Point(panelhgpt.X, panelhg.Location.Y);
			Point lp = new Point(fp.X + panelhg.Width, fp.Y + panelhg.Height);

			int deltax = 0;
			int deltay = 0;
				
			CalculateInputPointForAktiveGroupObject(editbox_aktiv.Width, editbox_aktiv.Height, pos, ref deltax, ref deltay);

			int xlen = xk - deltax;
			if (xlen + editbox_aktiv.Width > (lp.X - fp.X))
				xlen = (lp.X - fp.X) - editbox_aktiv.Width;
			if (xlen < 0)
				xlen = 0;

			editbox_aktiv.SetBounds(xlen, yk - deltay, editbox_aktiv.Width, editbox_aktiv.Height);
		}
		//--------------------------------------------------------------------------
		public int CalculateInputPointForAktiveGroupObject(
			int width, int height, int pos, ref int deltax, ref int deltay)
		{
			// Computes how far the editor is shifted left and up from the clicked point; the
			// default centers it. With the text box size 48 x 20 the default gives 24 and 10.
			// POS_LO gives 0 and 20, putting the box's bottom left corner on the point. POS_RU
			// gives 48 and 0, putting its top right corner there. Unknown values keep the centered
			// default, and the method always returns 0.
			deltax						=	width / 2;
			deltay						=	height / 2;

			if (pos == (int)EditBoxPosition.POS_LO)
			{
				deltax					=	0;
				deltay					=	height;
			}
			else if (pos == (int)EditBoxPosition.POS_LM)
			{
				deltax					=	width / 2;
				deltay					=	height;
			}
			else if (pos == (int)EditBoxPosition.POS_RO)
			{
				deltax					=	width;
				deltay					=	height;
			}
			else if (pos == (int)EditBoxPosition.POS_RM)
			{
				deltax					=	width;
				deltay					=	height / 2;
			}
			else if (pos == (int)EditBoxPosition.POS_RU)
			{
				deltax					=	width;
				deltay					=	0;
			}
			else if (pos == (int)EditBoxPosition.POS_LU)
			{
				deltax					=	width / 2;
				deltay					=	0;
			}
			else if (pos == (int)EditBoxPosition.POS_MU)
			{
				deltax					=	0;
				deltay					=	0;
			}
			else if (pos == (int)EditBoxPosition.POS_MO)
			{
				deltax					=	0;
				deltay					=	height / 2;
			}
			return 0;
		}
		//--------------------------------------------------------------------------
		public int UpdateTextInActiveGraphic(string svgID, string textID, string newtext, string selname)
			//	update text in aktive grafik
		{
			// Returns 1 for an empty drawing ID and 2 for an empty text ID. Otherwise the text is
			// changed in the stored drawings and then in the shown document. A nonzero result from
			// a stored drawing is returned at once and skips the remaining drawings and the
			// document. The document's own result is ignored.
			if (svgID == String.Empty)
				return 1;

			if (textID == String.Empty)
				return 2;

			//	aller AG_Zeichnung mit der Gruppenname holen
			string agGroup			=	String.Empty;
			// If the drawing with this idname has a group name, every drawing of that group is
			// updated, not only the named one; with several matches the last one's group name
			// counts.
			for (int l = 0; l < m_AGrafikArray.Count; l++)
			{
				AG_Zeichnung tmpGrafik = (AG_Zeichnung)m_AGrafikArray[l];
				if (tmpGrafik.AG_IDName == svgID)
					agGroup			=	tmpGrafik.AG_GroupName;
			}


			//	suchen nach der sich beteiligenden AKtiv Grafiken im Feld der aktiven Grafiken
			BaseArray baarr			=	null;
			Hashtable hashtarr		=	null;
			for (int k = 0; k < m_AGrafikArray.Count; k++)
			{
				AG_Zeichnung tmpGrafik = (AG_Zeichnung)m_AGrafikArray[k];
				// With a group name set, only drawings of that group are changed; without one,
				// only drawings whose idname equals svgID.
				if (tmpGrafik.AG_IDName == svgID || agGroup != String.Empty)
				{
					if (agGroup != String.Empty)
					{
						if (tmpGrafik.AG_GroupName == agGroup)
						{
							
							baarr			=	tmpGrafik.AG_BaseArray;
							hashtarr		=	tmpGrafik.AG_htBaseArray;

							int ret			=	TextErsetzen(ref baarr, ref hashtarr, selname, textID, newtext);
							if (ret != 0)
								return ret;
						}
					}
					else
					{
						 
						baarr			=	tmpGrafik.AG_BaseArray;
						hashtarr		=	tmpGrafik.AG_htBaseArray;

						int ret			=	TextErsetzen(ref baarr, ref hashtarr, selname, textID, newtext);
						if (ret != 0)
							return ret;
					}
				}
			}

			//	falls doc	!= null
			if (panelhg.Document != null)
			{
				// The shown document is updated separately, so the change becomes visible without
				// reloading the drawing.
				baarr					=	panelhg.Document.GetBaseArray();
				hashtarr				=	panelhg.Document.GetHtBaseArray();
				TextErsetzen(ref baarr, ref hashtarr, selname, textID, newtext);
			}
			return 0;
		}
		//--------------------------------------------------------------------------
		public int TextErsetzen(ref BaseArray baseArray, ref Hashtable htBaseArray, string selname, string textID, string newtext)
			//	text in baseArray unter den Name selname oder Namen textID einsetzen
		{
			bool found				=	false;
			int index				=	-1;
			// The hashtables map names to indices in baseArray. selname is tried first, then
			// textID. Returns -4 when neither is found, 3 when the entry is neither a Text nor a
			// group holding a Text under textID, and 0 on success.
			if (htBaseArray.ContainsKey(selname))
				index				=	(int)htBaseArray[selname];
			else if (htBaseArray.ContainsKey(textID))
				index				=	(int)htBaseArray[textID];

			if (index == -1)											//	falls weder SelName, noch ID vorhanden
				return -4;												//	Aktiveraloges GroupObject nicht gefunden

			if (baseArray[index] is Text)
			{
				Text tttemp			=	((Text)baseArray[index]);
				tttemp.UpdateTextString(newtext);
				found				=	true;
			}

			if (!found && baseArray[index] is GroupObject)
			{
				GroupObject grobtemp		=	((GroupObject)baseArray[index]);			
				// Inside a group the text is found by textID only, through the table filled when
				// the group was built.
				if (grobtemp.HtGroupObjectArray.ContainsKey(textID))
				{
					if (grobtemp.GroupObjectArray[(int)grobtemp.HtGroupObjectArray[textID]] is Text)
					{
						Text fettemp		=	(Text)grobtemp.GroupObjectArray[(int)grobtemp.HtGroupObjectArray[textID]];
						fettemp.UpdateTextString(newtext);
						found				=	true;
					}
				}
			}
			
			if (!found)
				return 3;

			return 0;
		}
		//--------------------------------------------------------------------------
		public int IsCheckBoxInActivGraphicSelected(string selname, ref int bvalue, ref int rovalue, ref string	chboxID)
		{
			// Needs a shown document and a selname that is a key in its table; otherwise the
			// lookup below fails with an exception.
			BaseArray svgtempBaseArray		=	panelhg.Document.GetBaseArray();
			Hashtable svgtemphtBaseArray	=	panelhg.Document.GetHtBaseArray();

			// Toggles the first check box of the group named selname between 0 and 1; other values
			// stay unchanged. Returns 1 and fills the out values with the new state, read-only
			// flag and check box ID, or 0 if the entry is no group or holds no check box.
			if (svgtempBaseArray[(int)svgtemphtBaseArray[selname]] is GroupObject)
			{
				GroupObject grob = (GroupObject)svgtempBaseArray[(int)svgtemphtBaseArray[selname]];
				for (int j = 0; j < grob.GroupObjectArray.Count; j++)
				{
					if(grob.GroupObjectArray[j] is CheckBoxObj)
					{
						CheckBoxObj	cbo			= (CheckBoxObj)grob.GroupObjectArray[j];
						if (cbo.CheckBoxAktiv == 0)
							cbo.CheckBoxAktiv	=	1;
						else if (cbo.CheckBoxAktiv == 1)
							cbo.CheckBoxAktiv	=	0;
						bvalue					=	cbo.CheckBoxAktiv;
						rovalue					=	cbo.ChBoxReadOnly;
						chboxID					=	cbo.ID_Object;
						return 1;
					}
				}		
			}
			return 0;
		}
		//--------------------------------------------------------------------------
		public int UpdateCheckBoxStatusInActiveGraphic(string svgID, string chboxID, int bvalue, int rovalue, string selname)
			//	update checkbox status in aktive grafik
		{
			// An empty svgID falls back to the active drawing, and -1 is returned when there is
			// none either. Matching uses a drawing's alias name in place of its idname when the
			// alias is set. Group handling follows UpdateTextInActiveGraphic.
			int ret							=	0;
			
			BaseArray baarr					=	null;
			Hashtable hashtarr				=	null;
			
			//	calculate svgID, falls svgID == String.Empty
			if (svgID						==	String.Empty)
				svgID						=	AktiveName;

			//	falls immer noch svgID == String.Empty, ggfs. return -1;
			if (svgID						==	String.Empty)
				return -1;

			//	aller AG_Zeichnung mit der Gruppenname holen
			string agGroup					=	String.Empty;
			for (int l = 0; l < m_AGrafikArray.Count; l++)
			{
				AG_Zeichnung tmpGrafik		=	(AG_Zeichnung)m_AGrafikArray[l];
				string idname				=	tmpGrafik.AG_IDName;
				if (tmpGrafik.AG_AliasIDName != String.Empty)
					idname					=	tmpGrafik.AG_AliasIDName;
				if (idname == svgID)
					agGroup					=	tmpGrafik.AG_GroupName;
			}

			//	suchen nach der sich beteiligenden AKtiv Grafiken im Feld der aktiven Grafiken
			for (int k = 0; k < m_AGrafikArray.Count; k++)
			{
				AG_Zeichnung tmpGrafik		=	(AG_Zeichnung)m_AGrafikArray[k];
				string idname				=	tmpGrafik.AG_IDName;
				if (tmpGrafik.AG_AliasIDName != String.Empty)
					idname					=	tmpGrafik.AG_AliasIDName;
				if (idname == svgID || agGroup != String.Empty)
				{
					if (agGroup != String.Empty)
					{
						if (tmpGrafik.AG_GroupName == agGroup)
						{
							baarr			=	tmpGrafik.AG_BaseArray;
							hashtarr		=	tmpGrafik.AG_htBaseArray;
							
							// Errors do not stop the loop; ret is overwritten on each call, so the
							// result is that of the last call made.
							ret				=	ChangeCheckBoxStatus(ref baarr, ref hashtarr, chboxID, bvalue, rovalue, selname);
						}
					}
					else
					{
						baarr				=	tmpGrafik.AG_BaseArray;
						hashtarr			=	tmpGrafik.AG_htBaseArray;
							
						ret					=	ChangeCheckBoxStatus(ref baarr, ref hashtarr, chboxID, bvalue, rovalue, selname);
					}
				}
			}

			//	falls doc	!= null
			if (panelhg.Document != null)
			{
				baarr							=	panelhg.Document.GetBaseArray();
				hashtarr						=	panelhg.Document.GetHtBaseArray();
				// When a document exists, its result replaces all earlier ones and is what the
				// caller sees.
				ret								=	ChangeCheckBoxStatus(ref baarr, ref hashtarr, chboxID, bvalue, rovalue, selname);
			}
			return ret;
		}
		//--------------------------------------------------------------------------
		public int ChangeCheckBoxStatus(ref BaseArray baseArray, ref Hashtable htBaseArray, string chboxID, 
										int bvalue, int rovalue, string selname)
			//	Aenderung des Status's einer CheckBox im baseArray
		{
			int ret							=	0;
			bool found						=	false;
			
			int index						=	-1;
			// The entry is looked up by selname first, then chboxID, with -4 when neither exists.
			// rovalue 0 or more sets the read-only flag. -2 hides the box. -1 makes a hidden box
			// visible again. Other negative values change neither.
			if (htBaseArray.ContainsKey(selname))
				index						=	(int)htBaseArray[selname];
			else if (htBaseArray.ContainsKey(chboxID))
				index						=	(int)htBaseArray[chboxID];

			if (index						==	-1)					//	falls weder SelName, noch ID vorhanden
				return -4;											//	Aktiveraloges GroupObject nicht gefunden

			if (baseArray[index] is CheckBoxObj)
			{
				CheckBoxObj f				=	((CheckBoxObj)baseArray[index]);
				// A check box found directly is changed only when its own ID equals chboxID;
				// otherwise the search falls through to the group branch.
				if (chboxID					==	f.ID_Object)
				{
					f.CheckBoxAktiv			=	bvalue;
					
					if (rovalue				>=	0)
						f.ChBoxReadOnly		=	rovalue;
					else if (rovalue		==	-2)
						f.ChBoxVisible		=	0;

					// Example: a box hidden earlier with -2 has ChBoxVisible 0; a later call with
					// rovalue -1 sets it back to 1.
					if (f.ChBoxVisible		==	0 && rovalue == -1)
						f.ChBoxVisible		=	1;

					found					=	true;
				}
			}

			if (!found && baseArray[index] is GroupObject)
			{
				GroupObject grobtemp		=	((GroupObject)baseArray[index]);			
 				if (grobtemp.HtGroupObjectArray.ContainsKey(chboxID))
				{
					if (grobtemp.GroupObjectArray[(int)grobtemp.HtGroupObjectArray[chboxID]] is CheckBoxObj)
					{
						CheckBoxObj f		=	(CheckBoxObj)grobtemp.GroupObjectArray[(int)grobtemp.HtGroupObjectArray[chboxID]];
						
						f.CheckBoxAktiv		=	bvalue;

						if (rovalue			>=	0)
							f.ChBoxReadOnly		=	rovalue;
						else if (rovalue	==	-2)
							f.ChBoxVisible		=	0;

						if (f.ChBoxVisible		==	0 && rovalue == -1)
							f.ChBoxVisible		=	1;

						found				=	true;
					}
				}
			}
			
			// -3 means the entry exists but holds no matching check box.
			if (!found)
				return -3;

			return ret;
		}
		//--------------------------------------------------------------------------
		public void editbox_schiesen()
		{
			// Hides and disables all three editors at once, whichever was open.
			if (FensterFuerAktiveGraphikIsAktiv() == false)				//	falls Fenster von Event "IsAktiveGraphikAktiv" geschlossen
				return;

			editbox_aktiv.Visible		= false;
			editbox_aktiv.Enabled		= false;
			checkBox_aktiv.Visible		= false;
			checkBox_aktiv.Enabled		= false;
			comboBox_aktiv.Visible		= false;
			comboBox_aktiv.Enabled		= false;
		}
		//--------------------------------------------------------------------------
		private void editbox_aktiv_Leave(object sender, System.EventArgs e)
		{
			// All three editors share this Leave handler, so moving focus away closes the editor
			// without sending its value.
			if (FensterFuerAktiveGraphikIsAktiv() == false)				//	falls Fenster von Event "IsAktiveGraphikAktiv" geschlossen
				return;

			editbox_schiesen();
		}
		//--------------------------------------------------------------------------
		private void editbox_aktiv_Key(object sender, System.Windows.Forms.KeyEventArgs e)
		{
			// Registered for both KeyDown and KeyUp. Enter, key value 13, sends the text and
			// closes the editor. Without a GroupObjectEditBoxSchliesen subscriber the editor stays
			// open.
			if (FensterFuerAktiveGraphikIsAktiv() == false)				//	falls Fenster von Event "IsAktiveGraphikAktiv" geschlossen
				return;

			if (e.KeyValue == 13)
			{
				if (GroupObjectEditBoxSchliesen != null)
				{
					string agvalue = editbox_aktiv.Text;
					GroupObjectEditBoxSchliesen(ref agvalue);
					editbox_schiesen();
				}
			}
		}
		//--------------------------------------------------------------------------
		private void checkBox_aktiv_Key(object sender, System.Windows.Forms.KeyEventArgs e)
		{
			if (FensterFuerAktiveGraphikIsAktiv() == false)				//	falls Fenster von Event "IsAktiveGraphikAktiv" geschlossen
				return;

			if (e.KeyValue == 13)
			{
				if (GroupObjectEditBoxSchliesen != null)
				{
					// The check box state is sent as the text of the bool, "True" or "False".
					string agvalue = checkBox_aktiv.Checked.ToString();
					GroupObjectEditBoxSchliesen(ref agvalue);
					editbox_schiesen();
				}
			}
		}
		//--------------------------------------------------------------------------
		private void comboBox_aktiv_Key(object sender, System.Windows.Forms.KeyEventArgs e)
		{
			if (FensterFuerAktiveGraphikIsAktiv() == false)				//	falls Fenster von Event "IsAktiveGraphikAktiv" geschlossen
				return;

			if (e.KeyValue == 13)
			{
				if (GroupObjectEditBoxSchliesen != null)
				{
					string agvalue = comboBox_aktiv.Text;
					GroupObjectEditBoxSchliesen(ref agvalue);
					editbox_schiesen();
				}
			}
		}
		//--------------------------------------------------------------------------
		public void UpdateCheckBoxValueInPropertyGrid(string chboxID, string strvalue)
		{
			// Passes both strings by reference to the subscriber; changes the subscriber makes are
			// not used here.
			if (CheckBoxValueInPropertyGridChange != null)
				CheckBoxValueInPropertyGridChange(ref chboxID, ref strvalue);
		}
		//--------------------------------------------------------------------------
		public object WFuerAktiveGroupObject(string wert, ref bool editaktiv, ref string[] pd_string)
		{
			// The click notification comes first and its int result is ignored. Then the value
			// comes from WertFuerGroupObjectNeu if subscribed, else from WertFuerGroupObject, else
			// null.
			if (GroupObjectIsClicked != null)
				GroupObjectIsClicked(wert);
			object retobj = null;
			if (WertFuerGroupObjectNeu != null)
			{
				retobj = WertFuerGroupObjectNeu(ref wert, ref editaktiv, ref pd_string);
			}
			else if (WertFuerGroupObject != null)
			{
				retobj = WertFuerGroupObject(ref wert);
			}

			return retobj;
		}
		//--------------------------------------------------------------------------
		public bool InfoAboutAktiveGroupObject(string wert)
		{
			// Returns false when nobody subscribes.
			bool eigenschaftVorhanden = false;
			if (InfoIfExistGroupObject != null)
				eigenschaftVorhanden = InfoIfExistGroupObject(wert);
			return eigenschaftVorhanden;
		}
		//--------------------------------------------------------------------------
		public int KordinateFuerMausklickInGU(int xk, int yk)
		{
			int	i	= 0;
			// Returns 0 when nobody subscribes.
			if (MausklickKoord != null)
				i = MausklickKoord(xk, yk);
			return i;
		}
		//--------------------------------------------------------------------------
		public int AktGewSatzInPG(string wert)
		{
			// Returns 1 when the handler replaced the string with different text, for example "A"
			// changed to "B", and 0 when it is unchanged or nobody subscribes.
			string agTemp = wert;
			if (AktivierenGewSatzInPG != null)
				AktivierenGewSatzInPG(ref wert);
			if (agTemp != wert)
				return 1;
			return 0;
		}
		//--------------------------------------------------------------------------
		public bool FensterFuerAktiveGraphikIsAktiv()
		{
			// With several subscribers the return value of the last one invoked is used, as usual
			// for delegates that return a value.
			bool retval = true;
			if (IsAktiveGraphikAktiv != null)
				retval = IsAktiveGraphikAktiv();
			return retval;
		}
		//--------------------------------------------------------------------------
		public bool TextEditieren(int index)
			//	editierbar ?
		{				
			// Returns the subscriber's answer for the element index, and false when nobody
			// subscribes.
			if (MausklickOnText != null)
			{
				if (MausklickOnText(index))
				{
					return true;
				}
				else
				{
					return false;
				}
			}
			return false;
		}
		//--------------------------------------------------------------------------
		public void ZoomEnden()
		{
			// Forwards the end of a zoom to the host; nothing happens without a subscriber.
			if (ZoomMausUp != null)
				ZoomMausUp();
		}
		//--------------------------------------------------------------------------
		private void panelhg_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e)
		//	context menu
		{
			// Right-click with the context menu enabled rebuilds the menu with one radio item per
			// drawing, in list order. The item for the active drawing and dropdown name is
			// checked.
			if(e.Button == MouseButtons.Right && m_bKontextMenuAktiv)
			{
				contextMenu1.MenuItems.Clear();
				for (int k = 0; k < m_AGrafikArray.Count; k++)
				{
					AG_Zeichnung tmpGrafik = (AG_Zeichnung)m_AGrafikArray[k];

					string text		=	tmpGrafik.AG_KontextMenu_Text;
					if (SuchenTextFuerKontextMenu != null)
						text		=	SuchenTextFuerKontextMenu(ref text);

					MenuItem	mi	=	new MenuItem(text);
					mi.RadioCheck	=	true;
					
					if (tmpGrafik.AG_IDName == m_sAktiveName && tmpGrafik.AG_IDddName == m_sAktiveDDName)
						mi.Checked	=	true;

					if (SuchenLfNrFuerAktiveDDName != null && tmpGrafik.AG_IDddName != String.Empty)
					{
						// The part before the last colon is sent to SuchenLfNrFuerAktiveDDName.
						// The item is hidden when the returned number's text does not occur
						// anywhere in the dropdown name. For "Kreis:3" a result of 3 keeps the
						// item and 5 hides it. Names without a colon are never hidden.
						int icol = tmpGrafik.AG_IDddName.LastIndexOf(':');
						if (icol >= 0 && icol < tmpGrafik.AG_IDddName.Length)
						{
							string oddname		= tmpGrafik.AG_IDddName.Substring(0, icol);
							int asortlfnr		= SuchenLfNrFuerAktiveDDName(oddname);
							if (tmpGrafik.AG_IDddName.LastIndexOf(asortlfnr.ToString()) < 0)
							{
								mi.Visible			=	false;
								mi.Enabled			=	false;
							}
						}
					}
					
					// Hidden items are still added, so item index k always equals the drawing's
					// index in m_AGrafikArray.
					contextMenu1.MenuItems.Add(mi);
					contextMenu1.MenuItems[k].Click += new EventHandler(this.AktiveGrafik_UC_Click);
				}

				// The menu opens at the click point, given in control coordinates.
				contextMenu1.Show(this, new Point(e.X, e.Y));
			}
		}
		//--------------------------------------------------------------------------
		private void AktiveGrafik_UC_Click(object sender, System.EventArgs e)
			//	Aenderung der Zeichnung
		{
			if (FensterFuerAktiveGraphikIsAktiv() == false)				//	falls Fenster von Event "IsAktiveGraphikAktiv" geschlossen
				return;

			// The item's position in the menu is used directly as the index into the drawing list,
			// which holds because items were added in list order.
			int	index		=	((MenuItem)sender).Index;
			
			AG_Zeichnung tmpGrafik = (AG_Zeichnung)m_AGrafikArray[index];
			DrawPictureInGraphic(tmpGrafik.AG_IDName, tmpGrafik.AG_IDddName);
		}
	}
}
