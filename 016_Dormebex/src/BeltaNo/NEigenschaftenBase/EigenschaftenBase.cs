/*
 * Turns an XML configuration into a dynamic property-grid model and writes edited values back. The
 * loader methods first build named drop-down lists, image lists, list views and expandable-object
 * templates. The property loader then looks these up by name, so they must run before
 * LoadPropertyGridInhaltAusXML. Each configured entry becomes a DynamicProperty in collection 0 of
 * PropCollectionList and, as the same instance, in numbered subset collections chosen by a
 * bitmask. AktPrGrIndex picks the collection the grid sees, with PropertyCollectionAkt as a
 * filtered view. Quick-input entries are extra copies marked SchnellEing 2, and saving re-reads
 * the configuration and divides out load-time multipliers.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Design;
using System.Drawing.Drawing2D;
using System.Xml;
using System.IO;

using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.NBase.NKonverter;
using Dormebex.Defin_GUI_Variable;
using Dormebex.BeltaNo.KonverterBase;
using System.Reflection;
using Dormebex.Resource;


namespace Dormebex.BeltaNo.NEigenschaftenBase
{
	/// <summary>
	/// Type descriptor whose property set is not fixed. GetProperties returns one of the
	/// collections in PropCollectionList or the view PropertyCollectionAkt, depending on
	/// AktPrGrIndex. Each instance also owns the named menu lists from which the properties'
	/// converters and editors are built.
	/// </summary>
	public class EigenschaftenBase : DynamicTypeDescriptor
	{
		/// <summary>
		/// Collection index that AktualisierenPG copies into AktPrGrIndex before it builds the
		/// view.
		/// </summary>
		private int prGrNr;
		private int anzahlPropCollection;
		/// <summary>
		/// Holds template DynamicProperty objects for expandable objects. AddProperty adds a
		/// template only when SuchenErwObjAusList finds none for that expandable-object name.
		/// </summary>
		public ArrayList ErwObjList;
		/// <summary>
		/// Index 0 receives every property; indices 1 and up are subsets filled according to the
		/// propcol bitmask. The same DynamicProperty instance is stored in each collection it
		/// belongs to, so a change made through one collection shows in all of them.
		/// </summary>
		public ArrayList PropCollectionList;
        /// <summary>
        /// Selects the collection that GetAllProperties returns; a negative value or one above the
        /// list count selects PropertyCollectionAkt instead. GetAllProperties(int) overwrites it as
        /// a side effect.
        /// </summary>
        private int aktPrGrIndex;

		/// <summary>
		/// Named menus built by the Load...AusXML methods and found again by name or index. The
		/// second constructor leaves these null, and each loader creates its list on first use.
		/// </summary>
		private ListViewMenu.ListViewMenuList lvlistmenu;
		private ImageListMenu.ImageListMenuList illistmenu;
		private DropDownMenu.DropDownMenuListBG ddlistmenu;
		private ErwObjekte.ErwObjMenuList eolistmenu;
		/// <summary>
		/// Quick-input groups. SchnellEingabeEinfuegen inserts the group derived from the
		/// configuration flags with position 0, groups from the local file are added after it, and
		/// saving skips index 0.
		/// </summary>
		private Defin_GUI_Variable.LokalSchnellEingabeList selist;
		/// <summary>
		/// Index in selist of the active quick-input group, whose entries
		/// SchnellEingabeListAktualisieren rebuilds.
		/// </summary>
		private int aktSchEingIndex;
		
		/// <summary>
		/// Filtered view rebuilt by AktualisierenPG. It holds stored properties directly, or
		/// wrappers around copies of expandable objects.
		/// </summary>
		private PropertyDescriptorCollection propertyCollectionAkt;
		/// <summary>
		/// Longest text length seen in AddProperty; the setter below only lets it grow.
		/// </summary>
		private int maxLength;
		/// <summary>
		/// Shared string table for this class's own messages, menu texts and default texts.
		/// </summary>
		private static NemStringTable m_strTable = new NemStringTable("StringTable");

		#region Public Methoden

		public int PrGrNr{set{prGrNr=value;} get{return prGrNr;}}
		public int AnzahlPropCollection{set{anzahlPropCollection=value;} get{return anzahlPropCollection;}}

		public DropDownMenu.DropDownMenuListBG Ddlistmenu{get{return ddlistmenu;}}
		public ErwObjekte.ErwObjMenuList Eolistmenu{get{return eolistmenu;}}
		public Defin_GUI_Variable.LokalSchnellEingabeList SElist{get{return selist;}}
		public ImageListMenu.ImageListMenuList Illistmenu{get{return illistmenu;}}
		public ListViewMenu.ListViewMenuList LVlistmenu{get{return lvlistmenu;}}

		public int AktPrGrIndex{set{aktPrGrIndex=value;} get{return aktPrGrIndex;}}
		public int AktSchEingIndex{set{aktSchEingIndex=value;} get{return aktSchEingIndex;}}
		
		public PropertyDescriptorCollection PropertyCollectionAkt{get {return propertyCollectionAkt;}}

		/// <summary>
		/// Values not larger than the current one are ignored: setting 12 and then 8 leaves 12.
		/// </summary>
		public int MaxLength{set {if(value>maxLength){maxLength=value;}}get{return maxLength;}}

		
		/// <summary>
		/// Creates only collection 0 and every menu list, and makes collection 0 the active one.
		/// </summary>
		public EigenschaftenBase()
		{
			ErwObjList=new ArrayList();
			PropCollectionList=new ArrayList();
			PropertyDescriptorCollection pro1=new PropertyDescriptorCollection(new PropertyDescriptor[0]);
			PropCollectionList.Add(pro1);

			propertyCollectionAkt=new PropertyDescriptorCollection(new PropertyDescriptor[0]);

			ddlistmenu=new DropDownMenu.DropDownMenuListBG();
			eolistmenu=new ErwObjekte.ErwObjMenuList();
			
			selist=new LokalSchnellEingabeList();
			aktSchEingIndex=0;

			illistmenu=new ImageListMenu.ImageListMenuList();
			lvlistmenu=new ListViewMenu.ListViewMenuList();
			
			aktPrGrIndex=0;
		}


		/// <summary>
		/// Creates anzahlpc+1 collections, at least two: a value of 3 gives index 0 plus subsets 1
		/// to 3, and 0 or a negative value is raised to 1. Unlike the parameterless constructor it
		/// creates only the quick-input list. The drop-down, expandable-object, image and list-view
		/// lists stay null, so Ddlistmenu, Eolistmenu, Illistmenu and LVlistmenu return null until
		/// their loaders have run.
		/// </summary>
		public EigenschaftenBase(int anzahlpc)
		{
			ErwObjList=new ArrayList();
			PropCollectionList=new ArrayList();
			if(anzahlpc<1){anzahlpc=1;}
			for(int i=0;i<=anzahlpc;i++)
			{
				PropertyDescriptorCollection pro1=new PropertyDescriptorCollection(new PropertyDescriptor[0]);
				PropCollectionList.Add(pro1);
			}
			propertyCollectionAkt=new PropertyDescriptorCollection(new PropertyDescriptor[0]);
			aktPrGrIndex=0;

			selist=new LokalSchnellEingabeList();
			aktSchEingIndex=0;
		}


		// Runden zum letzten Wert des Rundungsgenauigkeit
		public static double UmrUnten(double w,double gen)
		{
			// Truncates w/gen, after adding a tolerance of gen/100, and returns w unchanged when
			// it already lies within gen/100 of that multiple. Example: w=2.37 and gen=0.5 give
			// (int)(4.74+0.005)=4, so 2.0 is returned. With w=2.999 and gen=1 the multiple is 3,
			// and since |2.999-3| < 0.01, 2.999 itself is returned. The int cast truncates toward
			// zero, so negative values move up rather than down.
			double wi=(int)((w/gen)+(gen/100.0));
			if(System.Math.Abs(w-(wi*gen))<(gen/100.0))
			{
				return w;
			}
			wi=wi*gen;
			return wi;
		}


		/// <summary>
		/// Linear search over ErwObjList for the first entry whose value is an AllgErwObjekt with
		/// the given GetIDeoName; it returns null when none matches. Entries holding other values
		/// are skipped.
		/// </summary>
		public EigenschaftenBase.DynamicProperty SuchenErwObjAusList(string eon)
		{
			EigenschaftenBase.DynamicProperty dyp=null;
			for(int i=0;i<this.ErwObjList.Count;i++)
			{
				EigenschaftenBase.DynamicProperty dyp1=(EigenschaftenBase.DynamicProperty)ErwObjList[i];
				if(dyp1.GetValue(null) is ErwObjekte.AllgErwObjekt&&((ErwObjekte.AllgErwObjekt)dyp1.GetValue(null)).GetIDeoName()==eon)
				{
					dyp=dyp1;
					break;
				}
			}
			return dyp;
		}



		#endregion Public Methoden




		#region Abstrakte Methoden

		// GUI_Variablen der internen genauer definieren
		public virtual void LoadInterneVariableAusXML(ParameterTableIOVariable eingparam,Defin_GUI_Variable.GUI_Variable datenIV)
		{
			// Only the section named InterneVariableDefinition is used. The XPath query below is
			// absolute and independent of i, so the full list of add_iv nodes is applied again for
			// every child node of that section, and each pass assigns the same values. Each add_iv
			// node is expected to carry both an idname and a value attribute.
			for(int j=0;j<eingparam.XmlSectionList.Count;j++)
			{
				string listname=eingparam.XmlSectionList[j].Name;
				if(eingparam.XmlSectionList[j].Name=="InterneVariableDefinition")
				{
					XmlNodeList nodesIV=eingparam.XmlSectionList[j].ChildNodes;
					for(int i=0;i<nodesIV.Count;i++)
					{
						XmlNodeList nodesLocal=eingparam.XmlDoc.SelectNodes("configuration/InterneVariableDefinition//"+"add_iv");
						if(nodesLocal.Count!=0&&nodesLocal!=null)
						{
							for(int ii=0;ii<nodesLocal.Count;ii++)
							{
								XmlAttribute attrIV=nodesLocal[ii].Attributes["idname"];
								string ivName=attrIV.Value.ToString();
								XmlAttribute attrValue=nodesLocal[ii].Attributes["value"];

								switch(ivName)
								{
									case "goedit":
										// The text 'true' in any letter case, or '1', gives true,
										// and every other text gives false. enteredit and
										// graphikaktiv follow the same rule.
										if(attrValue.Value.ToString().ToLower()=="true" ||attrValue.Value.ToString()=="1")
										{
											datenIV.GOedit=true;
										}
										else
										{
											datenIV.GOedit=false;
										}
										break;
									case "enteredit":
										if(attrValue.Value.ToString().ToLower()=="true" ||attrValue.Value.ToString()=="1")
										{
											datenIV.Enteredit=true;
										}
										else
										{
											datenIV.Enteredit=false;
										}
										break;
									case "autosave":
										// Defaults to 1 when the value is empty. A non-numeric
										// value makes Convert.ToInt32 throw out of this method.
										datenIV.AutoSave=1;
										if(attrValue.Value!="")
										{
											datenIV.AutoSave=System.Convert.ToInt32(attrValue.Value);
										}
										break;
									case "graphikaktiv":
										if(attrValue.Value.ToString().ToLower()=="true" ||attrValue.Value.ToString()=="1")
										{
											datenIV.Graphikaktiv=true;
										}
										else
										{
											datenIV.Graphikaktiv=false;
										}
										break;
									case "treeviewaktiv":
										// Defaults to 2 when empty; otherwise it is parsed like
										// autosave.
										datenIV.TreeViewaktiv=2;
										if(attrValue.Value!="")
										{
											datenIV.TreeViewaktiv=Convert.ToInt32(attrValue.Value);
										}
										break;
									case "stringtabledll":
										datenIV.ResDllName=attrValue.Value.ToString();
										break;
									case "stringtablename":
										datenIV.StringTabName=attrValue.Value.ToString();
										break;
									// Unknown idname values are ignored.
									default:
										break;
								}
							}
						}
					}
				}
			}
		}


		public void LoadDropDownMenuAusXML(ParameterTableIOVariable eingparam)
		{
			// Each child element of the DropDownMenu section becomes one named list, whose entries
			// are its add_dd nodes. The XPath is built from the child's element name, so siblings
			// sharing an element name would each collect the add_dd nodes of all of them.
			if(ddlistmenu==null){ddlistmenu=new DropDownMenu.DropDownMenuListBG();}
			for(int j=0;j<eingparam.XmlSectionList.Count;j++)
			{
				if(eingparam.XmlSectionList[j].Name=="DropDownMenu")
				{
					XmlNodeList nodesDD=eingparam.XmlSectionList[j].ChildNodes;
					for(int i=0;i<nodesDD.Count;i++)
					{
						XmlNodeList nodesLocal=eingparam.XmlDoc.SelectNodes("configuration/DropDownMenu/"+nodesDD[i].Name+"/"+"add_dd");
						if(nodesLocal.Count!=0&&nodesLocal!=null)
						{
							XmlAttribute attrIndexName=nodesDD[i].Attributes["name"];
							// The list is sized to the number of add_dd nodes and named by the
							// child's name attribute, which must be present.
							DropDownMenu.DropDownMenuBG ddbase=
								new DropDownMenu.DropDownMenuBG(attrIndexName.Value,nodesLocal.Count);
							for(int ii=0;ii<nodesLocal.Count;ii++)
							{
								XmlAttribute attrLvwitem=nodesLocal[ii].Attributes["p1"];
								// Without p1 the entry gets a default text from this class's
								// string table. With p1, the attribute is a key looked up in the
								// caller's table StrTable_PG.
								string eins=m_strTable.GetString("ParT_str_0001");
								if(attrLvwitem!=null)
								{
									eins=attrLvwitem.Value.ToString();	
									eins=eingparam.StrTable_PG.GetString(eins);
								}
								ddbase.SetDDList(ii,eins);
							}
							// Lists are found again later by name through SuchenDDIndex, and by
							// index in AddProperty.
							this.ddlistmenu.NeueMenu(ddbase);
						}
					}
				}
			}
		}


		/// <summary>
		/// Builds an entry template from each complete add_eo node for every ErweiterbareObjekt
		/// child. Drop-down and list-view lists are looked up by name during the build, so
		/// LoadDropDownMenuAusXML and LoadListViewAusXML must run first. A name that is not yet
		/// loaded leaves the entry without its list.
		/// </summary>
		public void LoadErweiterbareObjekteAusXML(ParameterTableIOVariable eingparam)
		{
			if(eolistmenu==null){eolistmenu=new ErwObjekte.ErwObjMenuList();}
			for(int j=0;j<eingparam.XmlSectionList.Count;j++)
			{
				if(eingparam.XmlSectionList[j].Name=="ErweiterbareObjekt")
				{
					XmlNodeList nodesEO=eingparam.XmlSectionList[j].ChildNodes;
					for(int i=0;i<nodesEO.Count;i++)
					{
						XmlNodeList nodesLocal=eingparam.XmlDoc.SelectNodes("configuration/ErweiterbareObjekt/"+nodesEO[i].Name+"/"+"add_eo");
						if(nodesLocal.Count!=0&&nodesLocal!=null)
						{
							XmlAttribute attrEoName=nodesEO[i].Attributes["eoname"];
							XmlAttribute attrEoAgNorm=nodesEO[i].Attributes["eoagname"];
							XmlAttribute attrEoAgDDNameIdent=nodesEO[i].Attributes["eoagddname"];
							// Groups without an eoname attribute are skipped entirely; eoagname
							// and eoagddname default to empty.
							if(attrEoName!=null)
							{
								string eoanNorm="";
								if(attrEoAgNorm!=null){eoanNorm=attrEoAgNorm.Value.ToString();}
								string eoaDDNameIdent="";
								if(attrEoAgDDNameIdent!=null){eoaDDNameIdent=attrEoAgDDNameIdent.Value.ToString();}

								ErwObjekte.ErwObjMenu eomenu=new ErwObjekte.ErwObjMenu(attrEoName.Value);
								for(int ii=0;ii<nodesLocal.Count;ii++)
								{
									ErwObjekte.ErwObjEintrag eoeintrag=new ErwObjekte.ErwObjEintrag();
									XmlAttribute attributkey=nodesLocal[ii].Attributes["key"];
									// An entry is created only when key, idname and typ are all
									// present. The add at the end of the typ block is skipped
									// otherwise, so incomplete add_eo nodes are dropped without
									// notice.
									if(attributkey!=null)
									{
										eoeintrag.EintrName=eingparam.StrTable_PG.GetString(attributkey.Value.ToString());
										XmlAttribute attridname=nodesLocal[ii].Attributes["idname"];
										if(attridname!=null)
										{
											eoeintrag.EintrID=attridname.Value;
											XmlAttribute attrtyp=nodesLocal[ii].Attributes["typ"];
											if(attrtyp!=null)
											{
												eoeintrag.EintrTyp=attrtyp.Value.ToString();
												XmlAttribute attreohgrafik=nodesLocal[ii].Attributes["eohgrafik"];
												if(attreohgrafik!=null)
												{
													// Help-graphic names get the group's eoagname as
													// prefix: prefix 'A-' with eohgrafik 'b' gives
													// 'A-b'.
													eoeintrag.EO_hgBezeichnung=eoanNorm+attreohgrafik.Value.ToString();
													eoeintrag.EO_ddNameIdent=eoaDDNameIdent;
												}
												XmlAttribute attrddname=nodesLocal[ii].Attributes["ddname"];
												if(attrddname!=null)
												{
													eoeintrag.DDname=attrddname.Value.ToString();
													int dind=this.Ddlistmenu.SuchenDDIndex(eoeintrag.DDname);
													if(dind>=0&&dind<this.Ddlistmenu.AnzahlDDM())
													{
														DropDownMenu.DropDownMenuBG dbddlist=(DropDownMenu.DropDownMenuBG)this.Ddlistmenu[dind];
														eoeintrag.EinfPDMenu(dbddlist.DDList);
													}
												}

												XmlAttribute attrlvname=nodesLocal[ii].Attributes["lvname"];
												if(attrlvname!=null)
												{
													eoeintrag.LVname=attrlvname.Value.ToString();
													int lind=this.LVlistmenu.SuchenListViewIndex(eoeintrag.LVname);
													if(lind>=0&&lind<this.LVlistmenu.AnzahlListView())
													{
														// The list view is copied so that the entry owns its
														// own menu. EOWpdmenu receives the item texts, which
														// drop-down converters and the index searches use
														// later.
														ListViewMenu.LViewMenu lvl=new ListViewMenu.LViewMenu((ListViewMenu.LViewMenu)this.LVlistmenu[lind]);
														eoeintrag.EOlvmenu=lvl;
														eoeintrag.EOWpdmenu=new string[lvl.AnzahlLViewItem()];
														for(int ival=0;ival<lvl.AnzahlLViewItem();ival++)
														{
															eoeintrag.EOWpdmenu[ival]=lvl.GetTextnLViewList(ival);
														}
													}
												}
												

												XmlAttribute attrattname=nodesLocal[ii].Attributes["attname"];
												if(attrattname!=null){eoeintrag.AttName=attrattname.Value.ToString();}

												XmlAttribute attrtextbefore=nodesLocal[ii].Attributes["textbefore"];
												if(attrtextbefore!=null){eoeintrag.TextBefore=eingparam.StrTable_PG.GetString(attrtextbefore.Value.ToString());}
												XmlAttribute attrtextbehind=nodesLocal[ii].Attributes["textbehind"];
												if(attrtextbehind!=null){eoeintrag.TextBehind=eingparam.StrTable_PG.GetString(attrtextbehind.Value.ToString());}
												
												// Scale factor for the default, minimum and maximum
												// values; missing or unparsable text gives 1.
												double multipzahl=1;
												XmlAttribute attrmultip=nodesLocal[ii].Attributes["multip"];
												if(attrmultip!=null)
												{
													try
													{
														string w1=attrmultip.Value.ToString();
														multipzahl=Dormebex.NBase.NKonverter.NBaseKonverter.DoubleStringToDouble(w1);
													}
													catch
													{
														multipzahl=1;
													}
												}
												eoeintrag.Multip=multipzahl;

												// Number of decimal places for display; missing or
												// unparsable text gives 0.
												int uranzahl=0;
												XmlAttribute attrumrand=nodesLocal[ii].Attributes["umrand"];
												if(attrumrand!=null)
												{
													try
													{
														uranzahl=int.Parse(attrumrand.Value.ToString());
													}
													catch
													{
														uranzahl=0;
													}
												}
												eoeintrag.UmrandZahl=uranzahl;

												XmlAttribute attrschneing=nodesLocal[ii].Attributes["schneing"];
												// Only the exact text '1' marks the entry for quick
												// input.
												if(attrschneing!=null&&attrschneing.Value.ToString()=="1")
												{
													eoeintrag.EOSchnelleing=1;
												}



												// The default value is converted to its stored form
												// here. For 'double' it is multiplied by multip and
												// rounded to four decimals: '2.5' with multip 1000
												// becomes 2500, and '0.123456' with multip 1 becomes
												// 0.1235. 'double_a' is rounded but not scaled.
												// 'int' is read as a double, scaled and rounded to a
												// whole number: '1.5' with multip 2 gives 3. Other
												// types keep the raw text, and an empty text becomes
												// 0.
												XmlAttribute attrdvalue=nodesLocal[ii].Attributes["dvalue"];
												if(attrdvalue!=null)
												{
													eoeintrag.DValue=attrdvalue.Value.ToString();	
													if(eoeintrag.EintrTyp=="double")
													{
														double w2=0.0;
														if(eoeintrag.DValue!="")
														{
															w2=Dormebex.NBase.NKonverter.NBaseKonverter.DoubleStringToDouble(eoeintrag.DValue);
															w2=w2*multipzahl;
															w2=Math.Round(w2*10000);
															w2=w2/10000;
														}
														eoeintrag.DValue=w2.ToString();
													}
													if(eoeintrag.EintrTyp=="double_a")
													{
														double w2=0.0;
														if(eoeintrag.DValue!="")
														{
															w2=Dormebex.NBase.NKonverter.NBaseKonverter.DoubleStringToDouble(eoeintrag.DValue);
															w2=Math.Round(w2*10000);
															w2=w2/10000;
														}
														eoeintrag.DValue=w2.ToString();
													}
													if(eoeintrag.EintrTyp=="int")
													{
														int w3=0;
														if(eoeintrag.DValue!="")
														{
															// Math.Round rounds halves to the even neighbour:
															// '2.5' with multip 1 gives 2, while '3.5' gives 4.
															w3=(int)Math.Round(Dormebex.NBase.NKonverter.NBaseKonverter.DoubleStringToDouble(eoeintrag.DValue)*multipzahl);
														}
														eoeintrag.DValue=w3.ToString();
													}
												}

												// Limits use the same scaling as the default value:
												// they are multiplied by multip except for
												// 'double_a'. A present attribute switches the limit
												// on.
												XmlAttribute attrminw=nodesLocal[ii].Attributes["minw"];
												if(attrminw!=null)
												{
													if(eoeintrag.EintrTyp=="double_a")
													{
														eoeintrag.MinWert=Dormebex.NBase.NKonverter.NBaseKonverter.DoubleStringToDouble(attrminw.Value);
													}
													else
													{
														eoeintrag.MinWert=Dormebex.NBase.NKonverter.NBaseKonverter.DoubleStringToDouble(attrminw.Value)*multipzahl;
													}
													eoeintrag.MinWertAktiv=true;
												}

												XmlAttribute attrmaxw=nodesLocal[ii].Attributes["maxw"];
												if(attrmaxw!=null)
												{
													if(eoeintrag.EintrTyp=="double_a")
													{
														eoeintrag.MaxWert=Dormebex.NBase.NKonverter.NBaseKonverter.DoubleStringToDouble(attrmaxw.Value);
													}
													else
													{
														eoeintrag.MaxWert=Dormebex.NBase.NKonverter.NBaseKonverter.DoubleStringToDouble(attrmaxw.Value)*multipzahl;
													}
													eoeintrag.MaxWertAktiv=true;
												}
												
												XmlAttribute attrvisib=nodesLocal[ii].Attributes["visib"];
												if(attrvisib!=null)
												{
													// visib and ronly become true only for the integer
													// 1. Any other integer gives false, and non-integer
													// text makes int.Parse throw.
													eoeintrag.Visib=false;
													int iv=int.Parse(attrvisib.Value.ToString());
													if(iv==1){eoeintrag.Visib=true;}
												}


												XmlAttribute attrronly=nodesLocal[ii].Attributes["ronly"];
												if(attrronly!=null)
												{
													eoeintrag.Ronly=false;
													int rv=int.Parse(attrronly.Value.ToString());
													if(rv==1){eoeintrag.Ronly=true;}
												}

												XmlAttribute attrprorder=nodesLocal[ii].Attributes["prorder"];
												if(attrprorder!=null)
												{
													// Sort order; int.Parse throws on non-integer text.
													eoeintrag.Porder=int.Parse(attrprorder.Value.ToString());
												}

												XmlAttribute attrproBeschrei=nodesLocal[ii].Attributes["description"];
												// description is a key resolved through StrTable_PG,
												// just like key, textbefore and textbehind.
												if(attrproBeschrei!=null){eoeintrag.Beschreibung=eingparam.StrTable_PG.GetString(attrproBeschrei.Value.ToString());}

												eomenu.NeuEOEintrag(eoeintrag);

											}
										}
									}
								}
								// The object group is stored even if none of its entries was
								// complete.
								this.eolistmenu.NeueErwObjMenu(eomenu);
							}
						}
					}
				}
			}
		}


		/// <summary>
		/// Reads quick-input groups from the local configuration file named by LokalConfigName.
		/// When that file does not exist, the method returns and leaves selist unchanged. Each
		/// child of a Schnelleingabe element becomes one group, named by its idname attribute or
		/// empty when that attribute is missing.
		/// </summary>
		public virtual void LoadSchnellEingabeGruppeAusXML(GUI_Variable datenIV)
		{
			if(selist==null){selist=new LokalSchnellEingabeList();}
			try
			{
				if(File.Exists(datenIV.LokalConfigName)==false){return;}
				XmlDocument doc=new XmlDocument();
				// With a null resolver, external resources such as DTDs are not fetched while the
				// document loads.
				doc.XmlResolver=null;
				doc.Load(datenIV.LokalConfigName);
				XmlNode personRoot=doc.SelectSingleNode("configuration");
				XmlNodeList root1=personRoot.ChildNodes;
				for(int j=0;j<root1.Count;j++)
				{
					if(root1[j].Name=="Schnelleingabe")
					{
						XmlNodeList nodes=root1[j].ChildNodes;
						for(int i=0;i<nodes.Count;i++)
						{
							XmlNodeList namesnodes=nodes[i].ChildNodes;
							// As in the other loaders, the path uses the child's element name.
							// SaveSchnellEingabeGruppeInXML therefore writes each group under a
							// distinct name such as SchEingabe1 or SchEingabe2.
							string xmlPath="configuration/"+root1[j].Name+"/"+nodes[i].Name+"/"+"add_sche";
							XmlNodeList nodesLocal=doc.SelectNodes(xmlPath);
							if(nodesLocal!=null&&nodesLocal.Count!=0)
							{
								XmlAttribute attrNodesName=nodes[i].Attributes["idname"];
								string eoDefInKD="";
								if(attrNodesName!=null)
								{
									eoDefInKD=attrNodesName.Value.ToString();
								}
								Defin_GUI_Variable.SchnellEingabeGruppe segroup=new SchnellEingabeGruppe(eoDefInKD);
								for(int ii=0;ii<nodesLocal.Count;ii++)
								{
									XmlAttribute attrCatid=nodesLocal[ii].Attributes["catid"];
                                    XmlAttribute attrPropid = nodesLocal[ii].Attributes["propid"];
									XmlAttribute attreoPropid=nodesLocal[ii].Attributes["eopropid"];
									string catid="";
									string propid="";
									string saveStringTmp="";
									if(attrCatid!=null){catid=attrCatid.Value.ToString();}
									if(attrPropid!=null){propid=attrPropid.Value.ToString();}
									if(attreoPropid!=null){saveStringTmp=attreoPropid.Value.ToString();}

									// Missing catid, propid or eopropid attributes become empty
									// strings. eopropid names an entry inside an expandable
									// object.
									Defin_GUI_Variable.SEGEintrag segeintrag=new SEGEintrag(catid,propid,saveStringTmp);
									segroup.NeuSEGEintrag(segeintrag);
								}
								// -1 is passed as the position here, whereas
								// SchnellEingabeEinfuegen passes 0 for the group it derives from
								// the configuration.
								this.selist.NeueSchEingGruppe(segroup,-1);
							}
						}
					}
				}
				doc=null;
			}
			catch(Exception ex)
			{
				throw ex;
			}
		}


		/// <summary>
		/// Images are loaded from imagepath. Items without a file name add an empty image, so the
		/// index positions stay aligned with imagenr in list views.
		/// </summary>
		public void LoadImageListAusXML(ParameterTableIOVariable eingparam,string imagepath)
		{
			if(illistmenu==null){illistmenu=new ImageListMenu.ImageListMenuList();}
			for(int j=0;j<eingparam.XmlSectionList.Count;j++)
			{
				if(eingparam.XmlSectionList[j].Name=="ImageListMenu")
				{
					XmlNodeList nodesDD=eingparam.XmlSectionList[j].ChildNodes;
					for(int i=0;i<nodesDD.Count;i++)
					{
						XmlNodeList nodesLocal=eingparam.XmlDoc.SelectNodes("configuration/ImageListMenu/"+nodesDD[i].Name+"/"+"add_il");
						if(nodesLocal.Count!=0&&nodesLocal!=null)
						{
							XmlAttribute attrIndexName=nodesDD[i].Attributes["name"];
							// The default size is 16 by 16. A size attribute 'w,h' overrides
							// either part: '32,24' gives 32 by 24, and ',24' keeps width 16 with
							// height 24. The attribute must contain a comma, because Substring
							// with a length of -1 throws.
							int w=16;
							int h=16;
							XmlAttribute attrSize=nodesDD[i].Attributes["size"];
							if(attrSize!=null)
							{
								string sizestr=attrSize.Value.ToString();
								int ind1=sizestr.IndexOf(',');
								string str1=sizestr.Substring(0,ind1);
								string str2=sizestr.Substring(ind1+1,sizestr.Length-ind1-1);
								if(str1.Length>0){w=Convert.ToInt32(str1);}
								if(str2.Length>0){h=Convert.ToInt32(str2);}
							}
							ImageListMenu.ImageMenu ddbase=
								new ImageListMenu.ImageMenu(attrIndexName.Value,w,h);
							for(int ii=0;ii<nodesLocal.Count;ii++)
							{
								XmlAttribute attrLvwitem=nodesLocal[ii].Attributes["lpctname"];
								System.Drawing.Image imagemapp=null;
								if(attrLvwitem!=null)
								{
									string s1=attrLvwitem.Value.ToString();
									if(s1.Length>0)
									{
										// The file name is joined to imagepath with a backslash.
										// Image.FromFile throws when the file cannot be read,
										// which ends the whole load.
										string s2=imagepath+"\\"+attrLvwitem.Value;
										imagemapp=System.Drawing.Image.FromFile(s2);
									}
								}
								if(imagemapp==null){imagemapp=new System.Drawing.Bitmap(w,h);}
								ddbase.ImageListFeld.Images.Add(imagemapp);
							}
							this.illistmenu.NeueImageList(ddbase);
						}
					}
				}
			}
		}


		/// <summary>
		/// Each child of ListViewMenu becomes a named list view built from its add_lv items. Image
		/// lists are looked up by name in Illistmenu, so LoadImageListAusXML must run first.
		/// </summary>
		public void LoadListViewAusXML(ParameterTableIOVariable eingparam)
		{
			if(lvlistmenu==null){lvlistmenu=new ListViewMenu.ListViewMenuList();}
			for(int j=0;j<eingparam.XmlSectionList.Count;j++)
			{
				if(eingparam.XmlSectionList[j].Name=="ListViewMenu")
				{
					XmlNodeList nodesDD=eingparam.XmlSectionList[j].ChildNodes;
					for(int i=0;i<nodesDD.Count;i++)
					{
						XmlNodeList nodesLocal=eingparam.XmlDoc.SelectNodes("configuration/ListViewMenu/"+nodesDD[i].Name+"/"+"add_lv");
						if(nodesLocal.Count!=0&&nodesLocal!=null)
						{
							XmlAttribute attrListName=nodesDD[i].Attributes["name"];
							System.Windows.Forms.ImageList lvlimagelist1=null;
							string sImageName="";
							XmlAttribute attrLImageName=nodesDD[i].Attributes["largeimagename"];
							if(attrLImageName!=null)
							{
								sImageName=attrLImageName.Value.ToString();
								lvlimagelist1=((ImageListMenu.ImageMenu)Illistmenu[sImageName]).ImageListFeld;
							}
							System.Windows.Forms.ImageList lvlimagelist2=null;
							sImageName="";
							XmlAttribute attrSImageName=nodesDD[i].Attributes["smallimagename"];
							if(attrSImageName!=null)
							{
								sImageName=attrSImageName.Value.ToString();
								lvlimagelist2=((ImageListMenu.ImageMenu)Illistmenu[sImageName]).ImageListFeld;
							}
							// Item width and height default to -1 when lbwidth or lbheight is
							// absent.
							int liew=-1;
							XmlAttribute attrLbwidth=nodesDD[i].Attributes["lbwidth"];
							if(attrLbwidth!=null)
							{
								liew=Convert.ToInt32(attrLbwidth.Value.ToString());
							}
							int lieh=-1;
							XmlAttribute attrLbheight=nodesDD[i].Attributes["lbheight"];
							if(attrLbheight!=null)
							{
								lieh=Convert.ToInt32(attrLbheight.Value.ToString());
							}
							string prefix="";
							XmlAttribute attrPrefix=nodesDD[i].Attributes["prefix"];
							if(attrPrefix!=null)
							{
								prefix=attrPrefix.Value.ToString();
							}
							ListViewMenu.LViewMenu lvbase=
								new ListViewMenu.LViewMenu(attrListName.Value,lvlimagelist1,lvlimagelist2,liew,lieh,prefix);
							for(int ii=0;ii<nodesLocal.Count;ii++)
							{
								XmlAttribute attrLvwitem=nodesLocal[ii].Attributes["text"];
								string anzeige="";
								if(attrLvwitem!=null){anzeige=attrLvwitem.Value.ToString();}
								XmlAttribute attrLvimagenr=nodesLocal[ii].Attributes["imagenr"];
								int imagenr=0;
								// imagenr is 1-based in the file, so '3' selects image index 2. A
								// missing attribute selects index 0, and '0' gives -1, which
								// ListViewItem treats as no image.
								if(attrLvimagenr!=null){imagenr=Convert.ToInt32(attrLvimagenr.Value.ToString())-1;}
								System.Windows.Forms.ListViewItem litem1=new System.Windows.Forms.ListViewItem(anzeige,imagenr);
								lvbase.ListViewFeld.Items.Add(litem1);
							}
							this.lvlistmenu.NeueListView(lvbase);
						}
					}
				}
			}
		}


		/// <summary>
		/// Turns every configuration section that contains 'add' nodes into properties through
		/// AddProperty. It returns 0 on every path that returns. An unknown expandable-object,
		/// drop-down or list-view name throws. A failure inside AddProperty or a reserved group
		/// value only shows a message box and skips that entry.
		/// </summary>
		public int LoadPropertyGridInhaltAusXML(ParameterTableIOVariable eingparam)
		{
			for(int j=0;j<eingparam.XmlSectionList.Count;j++)
			{
				XmlNodeList nodesLocal=eingparam.XmlDoc.SelectNodes("configuration/"+eingparam.XmlSectionList[j].Name+"/"+"add");
				if(nodesLocal.Count!=0&&nodesLocal!=null)
				{
					//Neue Section wird eingepackt
					XmlAttribute attrTvname=eingparam.XmlSectionList[j].Attributes["tvname"];
					XmlAttribute attrIDname=eingparam.XmlSectionList[j].Attributes["idname"];
					XmlAttribute attrTvparent=eingparam.XmlSectionList[j].Attributes["tvparent"];
					XmlAttribute attrPosexist=eingparam.XmlSectionList[j].Attributes["posexist"];
					XmlAttribute attragname=eingparam.XmlSectionList[j].Attributes["agname"];
					XmlAttribute attraggddname=eingparam.XmlSectionList[j].Attributes["agddname"];
					XmlAttribute attrokcancel=eingparam.XmlSectionList[j].Attributes["okcancel"];
					XmlAttribute attrkartei=eingparam.XmlSectionList[j].Attributes["kartei"];
					string tvLabeltext="";
					if(attrTvname!=null){tvLabeltext=eingparam.StrTable_PG.GetString(attrTvname.Value.ToString());}
					// Sections with no tvname, or whose tvname resolves to an empty text, add no
					// properties.
					if(tvLabeltext!="")
					{
						string tvParentText="";
						if(attrTvparent!=null){tvParentText=eingparam.StrTable_PG.GetString(attrTvparent.Value.ToString());}
						
						//Add agpart to name -----------------------------------------------
						string fnormname="";
						if(attragname!=null){fnormname=attragname.Value.ToString();}
						string fnormdddname="";
						if(attraggddname!=null){fnormdddname=attraggddname.Value.ToString();}


						int okcancelval=0;
						if(attrokcancel!=null)
						{
							string okca=attrokcancel.Value.ToString();
							// okcancel and kartei must be integers when present; otherwise
							// Convert.ToInt32 throws.
							okcancelval=Convert.ToInt32(okca);
						}
						int aktkartident=0;
						if(attrkartei!=null)
						{
							string kartei=attrkartei.Value.ToString();
							aktkartident=Convert.ToInt32(kartei);
						}
						// posexist='1' together with a non-zero EingabeTyp clears bPosexist. That
						// later forces every entry of the section into group 0.
						bool bPosexist=true;
						if(attrPosexist!=null)
						{
							int ivae=int.Parse(attrPosexist.Value.ToString());
							if(ivae==1&&eingparam.EingabeTyp!=0){bPosexist=false;}
						}

						for(int ii=0;ii<nodesLocal.Count;ii++)
						{
							//Einzelne Eintraege packen
							XmlAttribute attrKeyName=nodesLocal[ii].Attributes["key"];
							XmlAttribute attrDvalue=nodesLocal[ii].Attributes["dvalue"];
							XmlAttribute attrMultip=nodesLocal[ii].Attributes["multip"];
							XmlAttribute attrDescri=nodesLocal[ii].Attributes["description"];
							XmlAttribute attrNormTyp=nodesLocal[ii].Attributes["typ"];
							XmlAttribute attrProCollectionExist=nodesLocal[ii].Attributes["propcol"];
							XmlAttribute attrddname=nodesLocal[ii].Attributes["ddname"];
							XmlAttribute attrlvname=nodesLocal[ii].Attributes["lvname"];
							XmlAttribute attrddparname=nodesLocal[ii].Attributes["ddpar"];
							XmlAttribute attrGruppe=nodesLocal[ii].Attributes["gruppe"];
							XmlAttribute attreoname=nodesLocal[ii].Attributes["idname"];
							XmlAttribute attrnvalue=nodesLocal[ii].Attributes["nvalue"];
							XmlAttribute attrhgrafik=nodesLocal[ii].Attributes["hgrafik"];
							XmlAttribute attrronly=nodesLocal[ii].Attributes["ronly"];
							XmlAttribute attreon=nodesLocal[ii].Attributes["eoname"];
							XmlAttribute attrsche=nodesLocal[ii].Attributes["schneing"];
							XmlAttribute attrsavenoi=nodesLocal[ii].Attributes["savenoi"];
							XmlAttribute attrminw=nodesLocal[ii].Attributes["minw"];
							XmlAttribute attrmaxw=nodesLocal[ii].Attributes["maxw"];
							XmlAttribute attrumrand=nodesLocal[ii].Attributes["umrand"];
							if(attrKeyName!=null)
							{
								// Without a description attribute, the key is also used as the
								// description key.
								if(attrDescri==null){attrDescri=attrKeyName;}
								string normtyp=m_strTable.GetString("ParT_str_0001");
								if(attrNormTyp!=null){normtyp=attrNormTyp.Value.ToString();}
								object propValue=null;
								if(attrDvalue!=null)
								{
									propValue=attrDvalue.Value.ToString();
								}
								// A Boolean type is inferred only from a dvalue of 'true' or
								// 'false' in any case; every other value makes a String property.
								Type propType1=typeof(String);
								if(propValue!=null)
								{
									if(propValue.ToString().ToLower()=="true" || propValue.ToString().ToLower()=="false")
									{
										propType1=typeof(Boolean);
									}
								}

								string eoname=m_strTable.GetString("ParT_str_0001");
								if(attreoname!=null){eoname=attreoname.Value.ToString();}
                                string eoident = string.Empty;
                                if (attreon != null)
                                {
                                    eoident = attreon.Value.ToString();
                                }

								ErwObjekte.ErwObjMenu eom=null;
								if(normtyp=="ErwObj")
								{
									// For ErwObj entries, the template is looked up by the eoname
									// attribute, held in eoident. A missing template throws. The
									// message names the resolved key when eoname is absent, and
									// the eoname value otherwise.
									eom=(ErwObjekte.ErwObjMenu)this.Eolistmenu[eoident];
									if(eom==null)
									{
										string tt;
										if(eoident==string.Empty)
										{
											tt=m_strTable.GetString("ParT_str_0012",eingparam.StrTable_PG.GetString(attrKeyName.Value.ToString()));
										}
										else
										{
											tt=m_strTable.GetString("ParT_str_0013",eoident);
										}
										throw new Exception(tt);
									}
								}

								Dormebex.BeltaNo.ErwObjekte.AllgErwObjekt eo1=null;
								if(normtyp=="ErwObj")
								{
									eo1=new ErwObjekte.AllgErwObjekt(eom,eoname,eoident);
									propValue=eo1;
								}
								else if(propValue==null)
								{
									// Default values when dvalue is absent: 0 for list types,
									// JaNein and int, 0.0 for the double types, and an empty
									// string otherwise.
									if(normtyp=="DropMenu"){propValue=0;}
									else if(normtyp=="ListView"){propValue=0;}
									else if(normtyp=="JaNein"){propValue=0;}
									else if(normtyp=="double"){propValue=0.0;}
									else if(normtyp=="double_a"){propValue=0.0;}
									else if(normtyp=="int"){propValue=0;}
									else{propValue=string.Empty;}
								}

								// There is one flag per subset collection, and all start as true.
								// propcol is a bitmask in which bit k removes the property from
								// collection k+1. With three subsets, propcol='5' (binary 101)
								// turns the flags into false, true, false, so the property lands
								// in collections 0 and 2 only.
								int jj=Math.Max(this.PropCollectionList.Count-1,0);
								bool[] prCol=new bool[jj];
								for(int jjj=0;jjj<jj;jjj++){prCol[jjj]=true;}

								if(attrProCollectionExist!=null)
								{
									int ind=1;
									int ivae=Convert.ToInt32(attrProCollectionExist.Value.ToString());
									for(int jjj=0;jjj<jj;jjj++)
									{
										if((ivae&ind)!=0){prCol[jjj]=false;}
										ind=ind*2;
									}
								}
								
								int indBelMenu=0;
								// These two conditions silently skip a DropMenu entry without
								// ddname and a ListView entry without lvname. indBelMenu holds the
								// drop-down index, and it is replaced by the list-view index when
								// lvname is also given.
								if(attrddname!=null||normtyp!="DropMenu")
								{
									if(attrddname!=null)
									{
										string ddn=attrddname.Value.ToString();
										indBelMenu=this.Ddlistmenu.SuchenDDIndex(ddn);
										if(indBelMenu<0)
										{
											string uu=m_strTable.GetString("ParT_str_0002",ddn);
											throw new Exception(uu);
										}
									}
									if(attrlvname!=null||normtyp!="ListView")
									{
										if(attrlvname!=null)
										{
											string ddn1=attrlvname.Value.ToString();
											indBelMenu=this.LVlistmenu.SuchenListViewIndex(ddn1);
											if(indBelMenu<0)
											{
												string uu=m_strTable.GetString("ParT_str_0016",ddn1);
												throw new Exception(uu);
											}
										}

										double multip=1;
										// multip falls back to 1 when its text cannot be parsed.
										if(attrMultip!=null)
										{
											try
											{
												string w1=attrMultip.Value.ToString();
												multip=Dormebex.NBase.NKonverter.NBaseKonverter.DoubleStringToDouble(w1);
											}
											catch
											{
												multip=1;
											}
										}
										double minwert=0;
										bool bminwert=false;
										// A limit is active only when its text parses, because the
										// flag is set after the parse and a failure leaves it off.
										// Limits are scaled by multip except for 'double_a'.
										if(attrminw!=null)
										{
											try
											{
												string w1=attrminw.Value.ToString();
												minwert=Dormebex.NBase.NKonverter.NBaseKonverter.DoubleStringToDouble(w1);
												if(normtyp!="double_a"){minwert=minwert*multip;}
												bminwert=true;
											}
											catch
											{
												minwert=0;
											}
										}

										double maxwert=0;
										bool bmaxwert=false;
										if(attrmaxw!=null)
										{
											try
											{
												string w1=attrmaxw.Value.ToString();
												maxwert=Dormebex.NBase.NKonverter.NBaseKonverter.DoubleStringToDouble(w1);
												if(normtyp!="double_a"){maxwert=maxwert*multip;}
												bmaxwert=true;
											}
											catch
											{
												maxwert=0;
											}
										}


										// The group number is stored as AktiveEing, and
										// AktualisierenPG shows only properties whose AktiveEing
										// equals the requested group. 65535 is the default, and a
										// cleared bPosexist forces 0.
										int groupvalue=65535;
										if(attrGruppe!=null)
										{
											string fg=attrGruppe.Value.ToString();
											groupvalue=Convert.ToInt32(fg);
										}
										if(bPosexist==false){groupvalue=0;}

										string nvalue=m_strTable.GetString("ParT_str_0001");
										if(attrnvalue!=null)
										{
											// nvalue becomes a 'Dokument;...' path that
											// addTextElement splits at ';' when saving. Without an
											// nvalue attribute, the default text is kept.
											nvalue="Dokument;"+attrnvalue.Value.ToString();
										}
										string hgrafik="";
										if(attrhgrafik!=null)
										{
											hgrafik=fnormname+attrhgrafik.Value.ToString();
										}

										bool ronly=false;
										if(attrronly!=null)
										{
											if(attrronly.Value.ToString()=="1"){ronly=true;}
										}

										// Schnelleingabe
										int scheing=0;
										if(attrsche!=null)
										{
											if(attrsche.Value.ToString()=="1"){scheing=1;}
										}

										int savtNoi=1;
										if(attrsavenoi!=null)
										{
											if(attrsavenoi.Value.ToString()=="0"){savtNoi=0;}
										}

										int umrandzahl=0;
										if(attrumrand!=null)
										{
											try
											{
												umrandzahl=(int)(Dormebex.NBase.NKonverter.NBaseKonverter.DoubleStringToDouble(attrumrand.Value.ToString()));
											}
											catch
											{
												umrandzahl=0;
											}
										}

										string sPropName=eingparam.StrTable_PG.GetString(attrKeyName.Value.ToString());
										string sDesc=eingparam.StrTable_PG.GetString(attrDescri.Value.ToString());
										string sCategory=m_strTable.GetString("ParT_str_0001");

										bool IdentExist=false;
										// IdentExist is true when nvalue differs from the default
										// text, which happens when an nvalue path was built. Only
										// then does AddProperty search the data list for a stored
										// value.
										if(nvalue!=sCategory) {IdentExist=true;}
										if(propValue==null)
										{
											string mesT=m_strTable.GetString("ParT_str_0004",sPropName);
											string mesR=m_strTable.GetString("ParT_str_0005");
											MessageBox.Show(mesT,mesR,MessageBoxButtons.OK,MessageBoxIcon.Error);
										}
										else if(groupvalue==1)
										{
											string mesT=m_strTable.GetString("ParT_str_0015",sPropName);
											string mesR=m_strTable.GetString("ParT_str_0005");
											MessageBox.Show(mesT,mesR,MessageBoxButtons.OK,MessageBoxIcon.Error);
										}
										else
										{
											int tt=this.AddProperty(sPropName,
												propValue,
												sDesc,
												normtyp,
												eoident,
												tvLabeltext,
												attrIDname.Value,
												fnormdddname,
												tvParentText,
												propType1,
												ronly,
												false,
												prCol,
												groupvalue,
												eoname,
												indBelMenu,
												eingparam.Datenlist,
												nvalue,
												hgrafik,
												IdentExist,
												multip,
												scheing,
												savtNoi,
												bminwert,
												minwert,
												bmaxwert,
												maxwert,
												umrandzahl,
												okcancelval,
												aktkartident);
											// A non-zero result comes from an exception caught
											// inside AddProperty. The entry is reported and
											// loading continues.
											if(tt!=0)
											{
												string mesT=m_strTable.GetString("ParT_str_0003",sPropName);
												string mesR=m_strTable.GetString("ParT_str_0011");
												MessageBox.Show(mesT,mesR,MessageBoxButtons.OK,MessageBoxIcon.Error);
											}
										}
									}
								}
							}
						}
					}
				}
			}
			return 0;
		}


		/// <summary>
		/// Builds the converter, editor and initial value for one entry according to propTypeDef.
		/// The resulting DynamicProperty goes into collection 0 and into each subset whose
		/// propCollection flag is true, with flag k mapping to collection k+1. It returns 1 when an
		/// exception is caught in the ErwObj, double, double_a or int branches, and 0 otherwise.
		/// The DropMenu, ListView, JaNein and string branches catch nothing, so their exceptions
		/// leave the method.
		/// </summary>
		private int AddProperty(string propName,
			object propValue,
			string propDesc,
			string propTypeDef,
			string eoDefInKD,
			string propCat,
			string IDcat,
			string IDddName,
			string parNameInTV,
			Type propType,
			bool isReadOnly,
			bool isExpandable,
			bool[] propCollection,
			int eTyp,
			string ident,
			int indBelMenu,
			Dormebex.BeltaNo.Daten.DatenListBG datenlist,
			string dataKnot,
			string hilfsg,
			bool bknname,
			double multip,
			int scheing,
			int savetonoi,
			bool bminwert,
			double minwert,
			bool bmaxwert,
			double maxwert,
			int umrandzahl,
			int okcan,
			int aktkart)
		{
			int dataFind=0;
			int[] titit={};
			string propValueData="";
			// With a data path, datenlist is searched and titit receives the indices of the
			// matching records. Only a search result of 1 supplies propValueData, which then
			// replaces the configured default in the branches below.
			if(bknname)
			{
				dataFind= datenlist.SuchenEingDaten(dataKnot,out titit);
				if(dataFind==1)
				{
					Dormebex.BeltaNo.Daten.EinzelneDatenDefinitionBG eind=(Dormebex.BeltaNo.Daten.EinzelneDatenDefinitionBG)datenlist[titit[0]];
					propValueData=eind.VarWert;
				}
			}

			// Underscores in the category text become spaces, so 'Wall_Data' is shown as 'Wall
			// Data'.
			propCat=propCat.Replace('_',' ');
			
			// Values are stored as 1-based positions and shown as list text. The loop first sets
			// entry 0 and then overwrites it with the matching position, so an out-of-range number
			// shows entry 0: with list A, B, C, the value '2' shows B and '7' shows A. When
			// indBelMenu names no list, the array stays empty and the raw value is kept.
			if(propTypeDef=="DropMenu")
			{
				int dropMenuArrayLength=1;
				string[] dropMenuArray={};
				
				if(indBelMenu>=0 && indBelMenu<this.Ddlistmenu.AnzahlDDM())
				{
					DropDownMenu.DropDownMenuBG ddbase=(DropDownMenu.DropDownMenuBG)this.Ddlistmenu[indBelMenu];
					dropMenuArrayLength=ddbase.AnzahlDDM();
					dropMenuArray=new string[dropMenuArrayLength];
					if(propValueData!=""){propValue=propValueData;}


					// Convert.ToInt32 throws on non-numeric text, and this branch has no catch.
					int pvinddata=Convert.ToInt32(propValue)-1;
					// For ZenneliaNormtyp, the stored codes 0, 3 and 30 select positions 0, 1 and
					// 2. RepopulateXmlSection writes the same codes back for a list whose ddname
					// is ZenneliaNormtyp.
					if(propName=="ZenneliaNormtyp")
					{
						if(pvinddata==-1){pvinddata=0;}
						else if(pvinddata==2){pvinddata=1;}
						else if(pvinddata==29){pvinddata=2;}
					}

					for(int i=0;i<ddbase.AnzahlDDM();i++)
					{
						dropMenuArray[i]=ddbase.GetDDList(i);
						if(i==pvinddata||i==0){propValue=dropMenuArray[i];}
					}
				}

				// The converter offers the list texts in the grid, and a plain UITypeEditor is
				// attached.
				FNameConverter myConverter=new FNameConverter();
				myConverter.InitString(dropMenuArray);
				System.Drawing.Design.UITypeEditor myEditor=new UITypeEditor();
				DynamicProperty dyn1=new DynamicProperty(propName,propValue,propDesc,propCat,IDcat,IDddName,okcan,aktkart,parNameInTV,propType,myConverter,isReadOnly,isExpandable,eTyp,ident,hilfsg,myEditor,multip,scheing,savetonoi,propTypeDef,this);
				PropertyDescriptorCollection p1=(PropertyDescriptorCollection)PropCollectionList[0];
				p1.Add(dyn1);
				for(int i=1;i<Math.Max(this.PropCollectionList.Count,propCollection.Length+1);i++)
				{
					if(propCollection[i-1]==true)
					{
						PropertyDescriptorCollection p2=(PropertyDescriptorCollection)PropCollectionList[i];
						p2.Add(dyn1);
					}
				}
			}
			//-------------------------------------------------------------------------------------------------
			//-------------------------------------------------------------------------------------------------
			else if(propTypeDef=="ListView")
			{
				// Uses the same 1-based mapping as DropMenu, applied to the list-view item texts.
				// The editor receives the list view, which is null when indBelMenu names none.
				int dropMenuArrayLength=1;
				string[] dropMenuArray={};
				ListViewMenu.LViewMenu lvmenu=null;
				
				if(indBelMenu>=0 && indBelMenu<this.LVlistmenu.AnzahlListView())
				{
					lvmenu=(ListViewMenu.LViewMenu)LVlistmenu[indBelMenu];
					dropMenuArrayLength=lvmenu.AnzahlLViewItem();
					dropMenuArray=new string[dropMenuArrayLength];
					if(propValueData!=""){propValue=propValueData;}

					int pvinddata=Convert.ToInt32(propValue)-1;
					for(int i=0;i<lvmenu.AnzahlLViewItem();i++)
					{
						dropMenuArray[i]=lvmenu.GetTextnLViewList(i);
						if(i==pvinddata||i==0){propValue=dropMenuArray[i];}
					}
				}

				FNameConverter myConverter=new FNameConverter();
				myConverter.InitString(dropMenuArray);
				ListViewMenu_Editor myEdit=new ListViewMenu_Editor();
				myEdit.InitListViewMenu(lvmenu);
				DynamicProperty dyn1=new DynamicProperty(propName,propValue,propDesc,propCat,IDcat,IDddName,okcan,aktkart,parNameInTV,propType,myConverter,isReadOnly,isExpandable,eTyp,ident,hilfsg,myEdit,multip,scheing,savetonoi,propTypeDef,this);
				PropertyDescriptorCollection p1=(PropertyDescriptorCollection)PropCollectionList[0];
				p1.Add(dyn1);
				for(int i=1;i<Math.Max(this.PropCollectionList.Count,propCollection.Length+1);i++)
				{
					if(propCollection[i-1]==true)
					{
						PropertyDescriptorCollection p2=(PropertyDescriptorCollection)PropCollectionList[i];
						p2.Add(dyn1);
					}
				}
			}
			//-------------------------------------------------------------------------------------------------
			//-------------------------------------------------------------------------------------------------
			else if(propTypeDef=="JaNein")
			{
				bool zbool=false;
				if(propValueData!=""){propValue=propValueData;}
				// The stored value becomes a bool: 'true' in any case, or '1', gives true.
				if(propValue.ToString().ToLower()=="true" || propValue.ToString()=="1")
				{
					zbool=true;
				}
				__CheckBoxConverter myConverter=new __CheckBoxConverter();
				__CheckBoxEditor myEdit=new __CheckBoxEditor();
				DynamicProperty dyn1=new DynamicProperty(propName,zbool,propDesc,propCat,IDcat,IDddName,okcan,aktkart,parNameInTV,propType,myConverter,isReadOnly,isExpandable,eTyp,ident,hilfsg,myEdit,multip,scheing,savetonoi,propTypeDef,this);
				PropertyDescriptorCollection p1=(PropertyDescriptorCollection)PropCollectionList[0];
				p1.Add(dyn1);
				for(int i=1;i<Math.Max(this.PropCollectionList.Count,propCollection.Length+1);i++)
				{
					if(propCollection[i-1]==true)
					{
						PropertyDescriptorCollection p2=(PropertyDescriptorCollection)PropCollectionList[i];
						p2.Add(dyn1);
					}
				}
			}
			//-------------------------------------------------------------------------------------------------
			//-------------------------------------------------------------------------------------------------
			else if(propTypeDef=="ErwObj")
			{
				// Creates one expandable-object property per stored data block, or one built from
				// the template defaults. titnr starts at 1. When datenlist holds data, titnr
				// becomes the search result, so a data list without a match creates no property
				// for this entry.
				try
				{
					int titnr=1;

					if(datenlist!=null && datenlist.AnzahlDaten()>0)
					{
						titnr=dataFind;
					}
					ArrayList erwOI=new ArrayList();
					string[] varNameVorh=null;
					string[] varWertVorh=null;
					// Records with three parameter names are taken whole, one block each. Records
					// with four names are collected into name/value arrays, with the fourth name
					// used as the attribute name. A block closes when the running number Lfnr does
					// not rise, or when the last record is reached. Example: four-name records
					// with Lfnr 1, 2, 1, 2 give two blocks of two values each, so titnr becomes 2.
					if(datenlist!=null && datenlist.AnzahlDaten()>0 && dataFind>0)
					{
						Dormebex.BeltaNo.Daten.EinzelneDatenDefinitionBG eind=(Dormebex.BeltaNo.Daten.EinzelneDatenDefinitionBG)datenlist[titit[0]];
						int ainitit=eind.Lfnr;
						int fart=1;
						varNameVorh=new string[titit.Length];
						varWertVorh=new string[titit.Length];
						for(int i=0;i<titit.Length;i++)
						{
							Dormebex.BeltaNo.Daten.EinzelneDatenDefinitionBG eind1=(Dormebex.BeltaNo.Daten.EinzelneDatenDefinitionBG)datenlist[titit[i]];
							if(eind1.AnzahlParName()==3)
							{
								Dormebex.BeltaNo.Daten.EinzelneDatenDefinitionBG eProp=new Dormebex.BeltaNo.Daten.EinzelneDatenDefinitionBG(eind1);
								erwOI.Add(eProp);
							}
							else if(eind1.AnzahlParName()==4)
							{
								// New DatablockSection
								if(i==titit.Length-1 || (eind1.Lfnr<=ainitit && i>0))
								{
									if(i==titit.Length-1)
									{
										varNameVorh[fart-1]=eind1.GetParNameList(3);
										varWertVorh[fart-1]=eind1.VarWert;
										fart++;
									}

									Dormebex.BeltaNo.Daten.EinzelneDatenDefinitionBG edind=
										new Dormebex.BeltaNo.Daten.EinzelneDatenDefinitionBG(
										fart-1,varNameVorh,varWertVorh,eind1.AnzahlParName(),eind1.ParamArray(),"",0);
									erwOI.Add(edind);
									if(i==titit.Length-1){break;}
									fart=1;
								}
								varNameVorh[fart-1]=eind1.GetParNameList(3);
								varWertVorh[fart-1]=eind1.VarWert;
								ainitit=eind1.Lfnr;
								fart++;
							}
						}
						titnr=erwOI.Count;
					}

					// Check if der gleiche ErwObj bereits existiert **********************
					// Namen vergleichen
					ErwObjekte.ErwObjMenu eom=(ErwObjekte.ErwObjMenu)this.Eolistmenu[eoDefInKD];

					// The template is added to ErwObjList only when SuchenErwObjAusList finds none
					// for eoDefInKD.
					if(this.SuchenErwObjAusList(eoDefInKD)==null)
					{
						ErwObjekte.AllgErwObjekt raAll=new ErwObjekte.AllgErwObjekt(eom,ident,eoDefInKD);
						KonverterBase.FErweiterbareObjektConverterBase foRa=new KonverterBase.FErweiterbareObjektConverterBase(raAll);
						System.Drawing.Design.UITypeEditor zBool=new UITypeEditor();
						DynamicProperty dyn2=new DynamicProperty(propName,raAll,propDesc,propCat,IDcat,IDddName,okcan,aktkart,parNameInTV,propType,foRa,isReadOnly,isExpandable,eTyp,ident,hilfsg,zBool,multip,scheing,savetonoi,propTypeDef,this);
						this.ErwObjList.Add(dyn2);
					}

					for(int jj=0;jj<titnr;jj++)
					{
						// At most ndouble (10) entries of each value type are taken per object. On
						// the first object, a message appears once per type when the eleventh
						// entry of that type is reached. That entry and any later ones of the same
						// type are skipped. 'double' and 'double_a' are counted separately.
						int ndouble=10;// Hilfsgroesse zum sparen von Speicher und Prozessorzeit
						int ndoubleInd=0;
						int ndoubleAInd=0;
						int nintInd=0;
						int nbooInd=0;
						int nstrInd=0;
						int nDropMenu=0;
						int nListView=0;

						ErwObjekte.AllgErwObjekt eo1=new ErwObjekte.AllgErwObjekt(eom,ident,eoDefInKD);
						for(int i=0;i<eom.AnzahlEOEintrage();i++)
						{
							// Each instance gets its own copies of the template entries.
							ErwObjekte.ErwObjEintrag eoei=new ErwObjekte.ErwObjEintrag((ErwObjekte.ErwObjEintrag)eom[i]);
							if(eoei.EO_hgBezeichnung!=string.Empty)
							{
								// The help-graphic name gets the suffix '-xxxEOxxx-' plus the
								// property ident, so 'hg' with ident 'P1' becomes
								// 'hg-xxxEOxxx-P1'.
								eoei.EO_hgBezeichnung=eoei.EO_hgBezeichnung+"-xxxEOxxx-"+ident;
							}

							// The value comes from the template default unless data exists. With
							// data, attribute name 'xxx' takes the block's element value, and any
							// other name takes the block attribute of that name. An attribute that
							// is not found keeps the default.
							string sDvalue=eoei.DValue;
							if(datenlist!=null && datenlist.AnzahlDaten()>0)
							{
								Dormebex.BeltaNo.Daten.EinzelneDatenDefinitionBG eTIT=(Dormebex.BeltaNo.Daten.EinzelneDatenDefinitionBG)erwOI[jj];
								if(eoei.AttName=="xxx")
								{
									sDvalue=eTIT.VarWert;
								}
								else
								{
									if(eTIT.AnzahlAttribName()>0)
									{
										for(int attrind=0;attrind<eTIT.AnzahlAttribName();attrind++)
										{
											if(eTIT.GetAttribName(attrind)==eoei.AttName)
											{
												sDvalue=eTIT.GetAttribWert(attrind);
												break;
											}
										}
									}
								}
							}

							if(eoei.EintrTyp=="double" || eoei.EintrTyp=="double_a")
							{
								if((ndoubleInd==ndouble && jj==0)||(ndoubleAInd==ndouble && jj==0))
								{
									string t=m_strTable.GetString("ParT_str_0006",ndouble.ToString());
									string u=m_strTable.GetString("ParT_str_0011");
									MessageBox.Show(t,u,MessageBoxButtons.OK,MessageBoxIcon.Error);
								}
								if(eoei.EintrTyp=="double")
								{
									ndoubleInd++;
									if(ndoubleInd>ndouble){continue;}
								}
								if(eoei.EintrTyp=="double_a")
								{
									ndoubleAInd++;
									if(ndoubleAInd>ndouble){continue;}
								}

								// An empty value stores 0.0. Otherwise the text is kept as stored
								// and parsed, and no multip factor is applied here.
								if(sDvalue==string.Empty)
								{
									eoei.EOWstring="0.0";
									eoei.EOWdouble=0.0;
								}
								else
								{
									eoei.EOWstring=sDvalue;
									eoei.EOWdouble=Dormebex.NBase.NKonverter.NBaseKonverter.DoubleStringToDouble(sDvalue);
								}
							}
							else if(eoei.EintrTyp=="string")
							{
								if(nstrInd==ndouble && jj==0)
								{
									string t=m_strTable.GetString("ParT_str_0007",ndouble.ToString());
									string u=m_strTable.GetString("ParT_str_0011");
									MessageBox.Show(t,u,MessageBoxButtons.OK,MessageBoxIcon.Error);
								}
								nstrInd++;
								if(nstrInd>ndouble){continue;}
								eoei.EOWstring=sDvalue;
							}
							else if(eoei.EintrTyp=="DropMenu")
							{
								if(nDropMenu==ndouble && jj==0)
								{
									string t=m_strTable.GetString("ParT_str_0008",ndouble.ToString());
									string u=m_strTable.GetString("ParT_str_0011");
									MessageBox.Show(t,u,MessageBoxButtons.OK,MessageBoxIcon.Error);
								}
								nDropMenu++;
								if(nDropMenu>ndouble){continue;}

								if(sDvalue==string.Empty){sDvalue="0";}
								eoei.EOWstring=sDvalue;
								// codenummern muessen gesucht werden
								int dpind=this.Ddlistmenu.SuchenDDIndex(eoei.DDname);
								if(dpind>=0 && dpind<this.Ddlistmenu.AnzahlDDM())
								{
									DropDownMenu.DropDownMenuBG dbddlist=(DropDownMenu.DropDownMenuBG)this.Ddlistmenu[dpind];
									eoei.EinfPDMenu(dbddlist.DDList);
									int iind=eoei.SuchenPDIndex(sDvalue);
									// A stored value that matches a list text is turned into its
									// 1-based number first. Any other value is read as a number and has to
									// lie in 1..count; outside that range it falls back to entry
									// 0.
									if(iind>=0){sDvalue=(iind+1).ToString();}
									// Example with list A, B, C: a stored 'B' is found at position
									// 1 and becomes '2', giving EOWint 1. A stored '3' gives
									// EOWint 2 and text C. '9', or text that cannot be parsed,
									// gives entry 0, which is A.
									int w3=0;
									try
									{
										w3=short.Parse(sDvalue);
									}
									catch{}
									if(w3>0 && w3<=dbddlist.AnzahlDDM())
									{
										eoei.EOWint=w3-1;
										eoei.EOWstring=dbddlist.GetDDList(w3-1).ToString();
									}
									else
									{
										eoei.EOWint=0;
										eoei.EOWstring=dbddlist.GetDDList(0).ToString();
									}
								}
							}
							else if(eoei.EintrTyp=="ListView")
							{
								if(nListView==ndouble && jj==0)
								{
									string t=m_strTable.GetString("ParT_str_0017",ndouble.ToString());
									string u=m_strTable.GetString("ParT_str_0011");
									MessageBox.Show(t,u,MessageBoxButtons.OK,MessageBoxIcon.Error);
								}
								nListView++;
								if(nListView>ndouble){continue;}

								if(sDvalue==string.Empty){sDvalue="0";}
								eoei.EOWstring=sDvalue;
								// codenummern muessen gesucht werden
								int dpind=this.LVlistmenu.SuchenListViewIndex(eoei.LVname);
								if(dpind>=0 && dpind<this.LVlistmenu.AnzahlListView())
								{
									ListViewMenu.LViewMenu lvm=new ListViewMenu.LViewMenu((ListViewMenu.LViewMenu)this.LVlistmenu[dpind]);
									eoei.EOlvmenu=lvm;
									eoei.EOWpdmenu=new string[lvm.AnzahlLViewItem()];
									for(int ival=0;ival<lvm.AnzahlLViewItem();ival++)
									{
										eoei.EOWpdmenu[ival]=lvm.GetTextnLViewList(ival);
									}
									// short.Parse has no catch of its own here, so a non-numeric
									// value ends in the outer catch and AddProperty returns 1. An
									// out-of-range number leaves EOWstring as the raw text and
									// does not set EOWint.
									short w4=short.Parse(sDvalue);
									if(w4>0 && w4<=lvm.AnzahlLViewItem())
									{
										eoei.EOWint=w4-1;
										eoei.EOWstring=lvm.GetTextnLViewList(w4-1);
									}
								}
							}
							else if(eoei.EintrTyp=="int")
							{
								if(nintInd==ndouble && jj==0)
								{
									string t=m_strTable.GetString("ParT_str_0009",ndouble.ToString());
									string u=m_strTable.GetString("ParT_str_0011");
									MessageBox.Show(t,u,MessageBoxButtons.OK,MessageBoxIcon.Error);

								}
								nintInd++;
								if(nintInd>ndouble){continue;}

								if(sDvalue==string.Empty){eoei.EOWstring="0";eoei.EOWint=0;}
								else 
								{
									eoei.EOWstring=sDvalue;
									// A value outside the short range, or non-integer text, throws
									// and ends in the outer catch.
									eoei.EOWint=short.Parse(sDvalue);
								}
							}
							else if(eoei.EintrTyp=="JaNein")
							{
								if(nbooInd==ndouble && jj==0)
								{
									string t=m_strTable.GetString("ParT_str_0010",ndouble.ToString());
									string u=m_strTable.GetString("ParT_str_0011");
									MessageBox.Show(t,u,MessageBoxButtons.OK,MessageBoxIcon.Error);
								}
								nbooInd++;
								if(nbooInd>ndouble){continue;}
								eoei.EOWstring=sDvalue;
								eoei.EOWjanein=false;
								// Surrounding spaces are ignored; 'true' in any case, or '1',
								// gives true.
								string hSdVaue=sDvalue.Trim(' ');
								if(hSdVaue.ToLower()=="true" || hSdVaue=="1")
								{
									eoei.EOWjanein=true;
								}
							}
							eo1.AddNeuEintrag(eoei);
						}

						KonverterBase.FErweiterbareObjektConverterBase fcb1=new KonverterBase.FErweiterbareObjektConverterBase(eo1);
						System.Drawing.Design.UITypeEditor ebool=new UITypeEditor();
						string sPropName=propName;
						// When there are several instances, each name gets a 1-based number
						// appended, so 'Opening' becomes 'Opening1' and 'Opening2'.
						// RepopulateXmlSection finds them again by name prefix.
						if(titnr>1){sPropName=propName+(jj+1).ToString();}
						DynamicProperty dyn1=new DynamicProperty(sPropName,eo1,propDesc,propCat,IDcat,IDddName,okcan,aktkart,parNameInTV,propType,fcb1,isReadOnly,isExpandable,eTyp,ident,hilfsg,ebool,multip,scheing,savetonoi,propTypeDef,this);
						PropertyDescriptorCollection p1=(PropertyDescriptorCollection)PropCollectionList[0];
						p1.Add(dyn1);
						for(int i=1;i<Math.Max(this.PropCollectionList.Count,propCollection.Length+1);i++)
						{
							if(propCollection[i-1]==true)
							{
								PropertyDescriptorCollection p2=(PropertyDescriptorCollection)PropCollectionList[i];
								p2.Add(dyn1);
							}
						}
					}
				}
				catch
				{
					// Any failure returns 1. Properties already added for earlier instances stay
					// in the collections.
					return 1;
				}
			}

			//-------------------------------------------------------------------------------------------------
			//-------------------------------------------------------------------------------------------------
			else if(propTypeDef=="double")
			{
				Fdouble flf=new Fdouble();
				flf.UmrandungStelle=umrandzahl;
				// The stored value is multiplied by multip and rounded to four decimals, so '0.25'
				// with multip 1000 gives 250. An empty text counts as 0.
				if(propValueData!=""){propValue=propValueData;}
				string dstring=propValue.ToString();
				try
				{
					double w1=0;
					if(dstring!="")
					{
						w1=Dormebex.NBase.NKonverter.NBaseKonverter.DoubleStringToDouble(dstring);
					}
					System.Drawing.Design.UITypeEditor fdd=new UITypeEditor();
					double w2=w1*multip;
					w2=Math.Round(w2*10000);
					w2=w2/10000;
					// A validation command with the limits is registered under the property name
					// only when at least one limit is active.
					if(bminwert==true || bmaxwert==true)
					{
						PropertyValidationCommands.Add(new PropertyValidationCommand(propName, bminwert,minwert,bmaxwert,maxwert));
					}
					DynamicProperty dyn1=new DynamicProperty(propName,w2,propDesc,propCat,IDcat,IDddName,okcan,aktkart,parNameInTV,propType,flf,isReadOnly,isExpandable,eTyp,ident,hilfsg,fdd,multip,scheing,savetonoi,propTypeDef,this);
					PropertyDescriptorCollection p1=(PropertyDescriptorCollection)PropCollectionList[0];
					p1.Add(dyn1);
					for(int i=1;i<Math.Max(this.PropCollectionList.Count,propCollection.Length+1);i++)
					{
						if(propCollection[i-1]==true)
						{
							PropertyDescriptorCollection p2=(PropertyDescriptorCollection)PropCollectionList[i];
							p2.Add(dyn1);
						}
					}
				}
				catch
				{
					return 1;
				}
			}
			//-------------------------------------------------------------------------------------------------
			//-------------------------------------------------------------------------------------------------
			else if(propTypeDef=="double_a")
			{
				// double_a is rounded to four decimals but not scaled. Its number of decimal
				// places goes to the property's DecimalPlaces rather than to the converter.
				Converter_Dimension flf1=new Converter_Dimension();
				if(propValueData!=""){propValue=propValueData;}
				string dstring=propValue.ToString();
				try
				{
					double w1=0;
					if(dstring!="")
					{
						w1=Dormebex.NBase.NKonverter.NBaseKonverter.DoubleStringToDouble(dstring);
					}
					System.Drawing.Design.UITypeEditor fdd=new UITypeEditor();
					double w2=w1;
					w2=Math.Round(w2*10000);
					w2=w2/10000;
					if(bminwert==true || bmaxwert==true)
					{
						PropertyValidationCommands.Add(new PropertyValidationCommand(propName, bminwert,minwert,bmaxwert,maxwert));
					}
					DynamicProperty dyn1=new DynamicProperty(propName,w2,propDesc,propCat,IDcat,IDddName,okcan,aktkart,parNameInTV,propType,flf1,isReadOnly,isExpandable,eTyp,ident,hilfsg,fdd,multip,scheing,savetonoi,propTypeDef,this);
					dyn1.DecimalPlaces=umrandzahl;
					PropertyDescriptorCollection p1=(PropertyDescriptorCollection)PropCollectionList[0];
					p1.Add(dyn1);
					for(int i=1;i<Math.Max(this.PropCollectionList.Count,propCollection.Length+1);i++)
					{
						if(propCollection[i-1]==true)
						{
							PropertyDescriptorCollection p2=(PropertyDescriptorCollection)PropCollectionList[i];
							p2.Add(dyn1);
						}
					}
				}
				catch
				{
					return 1;
				}
			}
			//-------------------------------------------------------------------------------------------------
			//-------------------------------------------------------------------------------------------------
			else if(propTypeDef=="int")
			{
				Int32Converter flf1=new Int32Converter();
				if(propValueData!=""){propValue=propValueData;}
				string dstring=propValue.ToString();
				try
				{
					// Example: a stored '4' with multip 1000 gives 4000, while with multip 0.3 it
					// stays 4.
					int w1=0;
					if(dstring!="")
					{
						// Convert.ToInt32 rejects text such as '2.5', which ends in the catch and
						// returns 1.
						w1=Convert.ToInt32(dstring);
					}
					System.Drawing.Design.UITypeEditor fdd=new UITypeEditor();
					
					if(bminwert==true || bmaxwert==true)
					{
						PropertyValidationCommands.Add(new PropertyValidationCommand(propName, bminwert,minwert,bmaxwert,maxwert));
					}
					// multip is rounded to a whole number before the multiply, as when saving; a
					// multip of 0.5 or less in size leaves the value unscaled.
					DynamicProperty dyn1=new DynamicProperty(propName,w1*(Math.Abs(multip)>0.5?(int)(multip+0.5):1),propDesc,propCat,IDcat,IDddName,okcan,aktkart,parNameInTV,propType,flf1,isReadOnly,isExpandable,eTyp,ident,hilfsg,fdd,multip,scheing,savetonoi,propTypeDef,this);
                    PropertyDescriptorCollection p1=(PropertyDescriptorCollection)PropCollectionList[0];
					p1.Add(dyn1);
					for(int i=1;i<Math.Max(this.PropCollectionList.Count,propCollection.Length+1);i++)
					{
						if(propCollection[i-1]==true)
						{
							PropertyDescriptorCollection p2=(PropertyDescriptorCollection)PropCollectionList[i];
							p2.Add(dyn1);
						}
					}
				}
				catch
				{
					return 1;
				}
			}
			//-------------------------------------------------------------------------------------------------
			//-------------------------------------------------------------------------------------------------
			else
			{
				StringConverter flf1=new StringConverter();
				System.Drawing.Design.UITypeEditor fdd=new UITypeEditor();
				if(propValueData!=""){propValue=propValueData;}
				// Any unrecognised type text is recorded as 'string'.
				propTypeDef="string";
				DynamicProperty dyn1=new DynamicProperty(propName,propValue,propDesc,propCat,IDcat,IDddName,okcan,aktkart,parNameInTV,propType,flf1,isReadOnly,isExpandable,eTyp,ident,hilfsg,fdd,multip,scheing,savetonoi,propTypeDef,this);
				PropertyDescriptorCollection p1=(PropertyDescriptorCollection)PropCollectionList[0];
				p1.Add(dyn1);
				for(int i=1;i<Math.Max(this.PropCollectionList.Count,propCollection.Length+1);i++)
				{
					if(propCollection[i-1]==true)
					{
						PropertyDescriptorCollection p2=(PropertyDescriptorCollection)PropCollectionList[i];
						p2.Add(dyn1);
					}
				}
			}
			
			// MaxLength grows to the longer of the property name and the stored data text. The
			// configured default is not considered.
			this.MaxLength=propName.Length;
			this.MaxLength=propValueData.ToString().Length;
			return 0;
		}

		
		// Speichern in Dokument
		public void SaveInhaltInXMLDatei(ParameterTableIOVariable eingparam,Defin_GUI_Variable.GUI_Variable daten,string datenFileneu)
		{
			// Quick-input groups are written to the local configuration first, and then the values
			// go to the data document. The old file name, configuration file and input type come
			// from daten.
			SaveSchnellEingabeGruppeInXML(daten);
			string datenFilealt=daten.DateiName();
			string configurationFile=daten.ConfigDName;
			int eingTyp=daten.EingabeTyp;
			SaveInhaltInXMLDatei(eingparam,datenFilealt,datenFileneu,configurationFile,eingTyp);
		}

		// Speichern in Dokument
		public void SaveInhaltInXMLDatei(ParameterTableIOVariable eingparam,string datenFilealt,string datenFileneu,string configurationFile,int eingTyp)
		{
			// Builds a new data document and writes it to datenFileneu. For input type 0 it starts
			// from an empty Dokument root. Otherwise it loads datenFilealt, which is only read,
			// and clears the root together with its attributes, so the result holds only what
			// RepopulateXmlSection adds.
			try
			{
				// Inhalt der aktuellen Datei auslesen
				XmlDocument doc=new XmlDocument();
				doc.XmlResolver=null;
				if(eingTyp!=0){doc.Load(datenFilealt);}
				else
				{
					doc.LoadXml("<?xml version=\"1.0\" encoding=\"utf-8\"?>"+"<Dokument></Dokument>");
				}
				// Values are read from collection 0, which holds every property.
				PropertyDescriptorCollection propertyCollection = this.GetAllPropertiesBase();

				#region Clean
				XmlNode personRoot=doc.SelectSingleNode("Dokument");
				personRoot.RemoveAll();
				#endregion
			
				XmlDocument doc1=new XmlDocument();
				doc1.XmlResolver=null;
				doc1.Load(configurationFile);
				XmlNode personRoot1=doc1.SelectSingleNode("configuration");
				XmlNodeList root1=personRoot1.ChildNodes;
				
				ArrayList excludeSectionList=new ArrayList();
				XmlElement dataelem=(XmlElement)personRoot;
				for(int j=0;j<root1.Count;j++)
				{
					// Menu, template, graphic and internal-variable sections carry no values and
					// are skipped. Every other section must have an idname attribute, whose
					// resolved text is matched against CatIdent when expandable objects are
					// written.
					if(root1[j].Name!="DropDownMenu" && root1[j].Name!="ErweiterbareObjekt" && root1[j].Name!="AktiveGrafik" && root1[j].Name!="InterneVariableDefinition" && root1[j].Name!="ImageListMenu" && root1[j].Name!="ListViewMenu")
					{
						XmlNodeList nodesLocal=doc1.SelectNodes("configuration/"+root1[j].Name+"/"+"add");
						string xmlsectionName=eingparam.StrTable_PG.GetString(root1[j].Attributes["idname"].Value);
						this.RepopulateXmlSection(eingparam,doc,nodesLocal,propertyCollection,dataelem,xmlsectionName);
					}
				}

				doc.Save(datenFileneu);
			}
			catch(Exception ex)
			{
				throw ex;
			}
		}


		/// <summary>
		/// Writes one element for each configured 'add' node that has key, typ and nvalue,
		/// converting the grid value back to its stored form. The property is first found by its
		/// display name. When the node has an idname, the first original (SchnellEing 0 or 1) with
		/// that name and PropIdent is preferred, so quick-input copies with the same name are not
		/// picked.
		/// </summary>
		private void RepopulateXmlSection(ParameterTableIOVariable eingparam,XmlDocument xmlDoc, XmlNodeList nodes, PropertyDescriptorCollection props,XmlElement dataelem,string abschid)
		{
			for(int i=0;i<nodes.Count;i++)
			{
				if(nodes[i].Attributes["key"]!=null)
				{
					string zusatz=eingparam.StrTable_PG.GetString(nodes[i].Attributes["key"].Value);

					if(nodes[i].Attributes["typ"]!=null)
					{
						string typen=nodes[i].Attributes["typ"].Value;
						if(nodes[i].Attributes["nvalue"]!=null)
						{
							string nvalueN=nodes[i].Attributes["nvalue"].Value;
							DynamicProperty p=(DynamicProperty)props[zusatz];
							if(nodes[i].Attributes["idname"]!=null)
							{
								string idn=nodes[i].Attributes["idname"].Value;
								for(int li=0;li<props.Count;li++)
								{
									DynamicProperty pp=(DynamicProperty)props[li];
									if(pp.SchnellEing<=1 && pp.PropName==zusatz && pp.PropIdent==idn)
									{
										p=pp;
										break;
									}
								}
							}

							if(typen=="DropMenu")
							{
								if(nodes[i].Attributes["ddname"]!=null)
								{
									string ddname=nodes[i].Attributes["ddname"].Value;
									int dind=this.Ddlistmenu.SuchenDDIndex(ddname);
									string value=p.GetValue(null).ToString();
									// The shown text is written as its 1-based position, and a
									// text not in the list writes nothing. Example: list A, B, C
									// showing B writes '2'.
									if(dind>=0 && dind<this.Ddlistmenu.AnzahlDDM())
									{
										DropDownMenu.DropDownMenuBG dbddlist=(DropDownMenu.DropDownMenuBG)this.Ddlistmenu[dind];

										ArrayList attribColl=new ArrayList();
										XmlElement newElem2;
										for(int ii=0; ii<dbddlist.AnzahlDDM();ii++)
										{
											string eintrag=dbddlist.GetDDList(ii);
											if(value==eintrag)
											{
												ii=ii+1;
												value=ii.ToString();
												// For the list named ZenneliaNormtyp, the three
												// entries are written as 0, 3 and 30 instead,
												// mirroring the mapping in AddProperty.
												if(ddname=="ZenneliaNormtyp")
												{
													if(eintrag=="DIN 1045"){value="0";}
													else if(eintrag=="DIN 1045-1"){value="3";}
													else if(eintrag=="ÖNORM B4700"){value="30";}
												}

												addTextElement(xmlDoc,dataelem,nvalueN,value,attribColl,out newElem2);
												break;
											}
										}
									}
								}
							}
							//-----------------------------------------------------------------------------
							//-----------------------------------------------------------------------------
							//-----------------------------------------------------------------------------
							else if(typen=="ListView")
							{
								if(nodes[i].Attributes["lvname"]!=null)
								{
									string lvname=nodes[i].Attributes["lvname"].Value;
									int dind=this.LVlistmenu.SuchenListViewIndex(lvname);
									string value=p.GetValue(null).ToString();
									if(dind>=0 && dind<this.LVlistmenu.AnzahlListView())
									{
										ListViewMenu.LViewMenu lvbdlist=(ListViewMenu.LViewMenu)this.LVlistmenu[dind];

										ArrayList attribColl=new ArrayList();
										XmlElement newElem2;
										for(int ii=0; ii<lvbdlist.AnzahlLViewItem();ii++)
										{
											string eintrag=lvbdlist.GetTextnLViewList(ii);
											if(value==eintrag)
											{
												ii=ii+1;
												value=ii.ToString();
												addTextElement(xmlDoc,dataelem,nvalueN,value,attribColl,out newElem2);
												break;
											}
										}
									}
								}
							}
							//-----------------------------------------------------------------------------
							//-----------------------------------------------------------------------------
							//-----------------------------------------------------------------------------
							else if(typen=="ErwObj")
							{
								// Suchen Erweiterter Objekte
								for(int li=0;li<props.Count;li++)
								{
									// Every original in this section whose name begins with the
									// key text is written, which covers numbered instances such as
									// Name1 and Name2. Each one produces its own element.
									DynamicProperty pp=(DynamicProperty)props[li];
									if(pp.SchnellEing<=1 && abschid==pp.CatIdent)
									{
										string nameEO=eingparam.StrTable_PG.GetString(nodes[i].Attributes["key"].Value);
										if(nameEO.Length<=pp.Name.Length)
										{
											string substrPerson=pp.Name.Substring(0,nameEO.Length);
											if(substrPerson==nameEO)
											{
												// Gefunden...draus Convertern bauen
												ErwObjekte.AllgErwObjekt eaa=(ErwObjekte.AllgErwObjekt)pp.GetValue(null);
												string normname=string.Empty;
												ArrayList attribColl=new ArrayList();
												// Entries with attribute name 'xxx' become the
												// element text, and the others become attributes.
												// Empty values are left out, and list entries are
												// written as 1-based positions.
												for(int jj=0;jj<eaa.AnzahlEintrage();jj++)
												{
													ErwObjekte.ErwObjEintrag eoei=(ErwObjekte.ErwObjEintrag)eaa[jj];
													double altDouble=eoei.EOWdouble;int altInt=eoei.EOWint;string altString=eoei.EOWstring;
													if(eoei.EintrTyp=="double")
													{
														if(Math.Abs(eoei.Multip)>0.0001)
														{
															// EOWdouble is divided by Multip in place for
															// writing; the object values are restored after
															// the entry is written.
															eoei.EOWdouble=eoei.EOWdouble/eoei.Multip;
															eoei.EOWstring=eoei.EOWdouble.ToString();
														}
														// Commas become points, so the written number does
														// not depend on the current culture's decimal
														// separator.
														eoei.EOWstring=eoei.EOWstring.Replace(',','.');
														if(eoei.EOWstring==string.Empty){eoei.EOWstring="0.0";}
													}
													if(eoei.EintrTyp=="double_a")
													{
														eoei.EOWstring=eoei.EOWdouble.ToString();
														eoei.EOWstring=eoei.EOWstring.Replace(',','.');
														if(eoei.EOWstring==string.Empty){eoei.EOWstring="0.0";}
													}
													else if(eoei.EintrTyp=="int")
													{
														// int entries are divided by the rounded Multip
														// using integer division, so EOWint 4500 with Multip
														// 1000 writes 4.
														if(Math.Abs(eoei.Multip)>0.5)
														{
															eoei.EOWint=eoei.EOWint/((int)Math.Round(eoei.Multip));
															eoei.EOWstring=eoei.EOWint.ToString();	
														}
													}

													if(eoei.AttName=="xxx")
													{
														normname=eoei.EOWstring;
													}
													else
													{
														XmlAttribute atri=xmlDoc.CreateAttribute(eoei.AttName);
														if(eoei.EOWstring!=string.Empty)
														{
															if(eoei.EintrTyp=="DropMenu")
															{
																int ioei=eoei.EOWint+1;
																atri.Value=ioei.ToString();
															}
															else if(eoei.EintrTyp=="ListView")
															{
																int ioei=eoei.EOWint+1;
																atri.Value=ioei.ToString();
															}
															else
															{
																eoei.EOWstring=eoei.EOWstring.Replace(',','.');
																atri.Value=eoei.EOWstring;
															}
															attribColl.Add(atri);
														}
													}
													eoei.EOWdouble=altDouble;eoei.EOWint=altInt;eoei.EOWstring=altString;
												}
												XmlElement newElem;
												addTextElement(xmlDoc,dataelem,nvalueN,normname,attribColl,out newElem);
												continue;
											}
										}
									}
								}
							}
							else if(typen=="JaNein")
							{
								// Booleans are written as '1' or '0'.
								bool bval=(bool)p.GetValue(null);
								string value="0";
								if(bval){value="1";}
								ArrayList attribColl=new ArrayList();
								XmlElement newElem2=null;
								addTextElement(xmlDoc,dataelem,nvalueN,value,attribColl,out newElem2);
							}
							//-----------------------------------------------------------------------------
							//-----------------------------------------------------------------------------
							//-----------------------------------------------------------------------------
							else if(typen!="")
							{
								ArrayList attribColl=new ArrayList();
								XmlElement newElem2=null;
                                string value = p.GetValue(null).ToString();
								// Other types write the value text, with decimal commas turned
								// into points.
								if((typen=="double" || typen=="double_a")) { 
                                    value=value.Replace(',','.'); 
                                }
								if(nodes[i].Attributes["multip"]!=null)
								{
									string multipst=nodes[i].Attributes["multip"].Value.ToString();
									double multip=1;
									try
									{
										multip=Dormebex.NBase.NKonverter.NBaseKonverter.DoubleStringToDouble(multipst);
									}
									catch
									{
										multip=1;
									}

									// With a multip attribute, the load scaling is undone. double
									// values are divided by multip, so 250 with multip 1000 writes
									// 0.25, while double_a values are only reformatted. int values
									// are divided by multip rounded to a whole number, truncating,
									// so 4500 with multip 1000 writes 4.
									string val1=p.GetValue(null).ToString();
									if(typen=="double" || typen=="double_a")
									{
										if(Math.Abs(multip)>0.0001)
										{
											double dd=Dormebex.NBase.NKonverter.NBaseKonverter.DoubleStringToDouble(val1);
											if(typen=="double")
											{
												dd=dd/multip;
											}
											value=dd.ToString();
											value=value.Replace(',','.');
										}
									}
									if(typen=="int")
									{
										if(Math.Abs(multip)>0.5)
										{
											int il=int.Parse(val1);
											il=il/((int)(multip+0.5));
											value=il.ToString();
										}
									}
								}

								addTextElement(xmlDoc,dataelem,nvalueN,value,attribColl,out newElem2);
							}
						}
					}
				}
			}
		}


		/// <summary>
		/// Splits strTag at ';' into a container name and an element name, as in
		/// 'Schnelleingabe;SchEingabe2'; any text after a second ';' is dropped. The new element,
		/// with strValue as its text, is appended to the first existing container below nodeParent,
		/// or to a new container when none exists. Repeated calls with the same container therefore
		/// share it. The given attributes are moved onto the new element, which is returned through
		/// neuXmlElement.
		/// </summary>
		private void addTextElement(XmlDocument doc, 
			XmlElement nodeParent, 
			string strTag, 
			string strValue, 
			ArrayList atrib,
			out XmlElement neuXmlElement)
		{
			string hStrAr="";
			string hStrEl="";
			neuXmlElement=null;

			int ind1;
			if(strTag.IndexOf(';')!=-1)
			{
				ind1=strTag.IndexOf(';');
				hStrAr=strTag.Substring(0,ind1);
				strTag=strTag.Substring(ind1+1,strTag.Length-ind1-1);
				if(strTag.IndexOf(';')!=-1)
				{
					ind1=strTag.IndexOf(';');
					hStrEl=strTag.Substring(0,ind1);
					strTag=strTag.Substring(ind1+1,strTag.Length-ind1-1);
				}
				else
				{
					hStrEl=strTag;
					strTag="";
				}
			}

			XmlNodeList xmlL=nodeParent.SelectNodes(hStrAr);
			if(xmlL.Count!=0&&xmlL!=null)
			{
				XmlElement elem=doc.CreateElement(hStrEl);
				XmlText text=doc.CreateTextNode(strValue);
				xmlL[0].AppendChild(elem);
				elem.AppendChild(text);
				if(atrib!=null && atrib.Count>0)
				{
					XmlAttributeCollection atcoll=elem.Attributes;
					for(int ii=0;ii<atrib.Count;ii++)
					{
						atcoll.Append((XmlAttribute)atrib[ii]);
					}
				}
				neuXmlElement=elem;
				return;
			}
			else
			{
				XmlElement elem=doc.CreateElement(hStrAr);
				nodeParent.AppendChild(elem);
				XmlElement elem2=doc.CreateElement(hStrEl);
				XmlText text=doc.CreateTextNode(strValue);
				elem.AppendChild(elem2);
				elem2.AppendChild(text);
				if(atrib!=null && atrib.Count>0)
				{
					XmlAttributeCollection atcoll=elem2.Attributes;
					for(int ii=0;ii<atrib.Count;ii++)
					{
						atcoll.Append((XmlAttribute)atrib[ii]);
					}
				}
				neuXmlElement=elem2;
			}
		}


		/// <summary>
		/// Refreshes the active group from the current quick-input copies, then rewrites the local
		/// configuration. The root is cleared, and every group from index 1 on is written with its
		/// idname and its add_sche entries; index 0 is skipped.
		/// </summary>
		public virtual void SaveSchnellEingabeGruppeInXML(Defin_GUI_Variable.GUI_Variable datenIV)
		{
			SchnellEingabeListAktualisieren();
			try
			{
				XmlDocument doc=new XmlDocument();
				doc.XmlResolver=null;
				if(File.Exists(datenIV.LokalConfigName)==true)
				{
					doc.Load(datenIV.LokalConfigName);
				}
				else
				{
					doc.LoadXml("<?xml version=\"1.0\" encoding=\"utf-8\"?>"+"<configuration></configuration>");
				}

				XmlNode personRoot=doc.SelectSingleNode("configuration");
				personRoot.RemoveAll();
				
				XmlElement dataelem=(XmlElement)personRoot;

				for(int jj=1;jj<this.selist.AnzahlSEG();jj++)
				{
					Defin_GUI_Variable.SchnellEingabeGruppe segr=(Defin_GUI_Variable.SchnellEingabeGruppe)this.selist[jj];

					ArrayList attribColl=new ArrayList();
					XmlAttribute xmlAtr=doc.CreateAttribute("idname");
					xmlAtr.Value=segr.SEGName;
					attribColl.Add(xmlAtr);
					XmlElement newElem2=null;
					// Groups are named by their list position: group 2 becomes element SchEingabe2
					// inside the shared Schnelleingabe container.
					string xmlAtrname="Schnelleingabe;SchEingabe"+jj.ToString();
					string value=string.Empty;
					addTextElement(doc,dataelem,xmlAtrname,value,attribColl,out newElem2);

					for(int ii=0;ii<segr.AnzahlSEGEintrage();ii++)
					{
						Defin_GUI_Variable.SEGEintrag regr=(Defin_GUI_Variable.SEGEintrag)segr[ii];
						XmlElement newElem=doc.CreateElement("add_sche");
						XmlAttributeCollection atcoll=newElem.Attributes;
						// Empty identifiers are left out, and the loader turns missing attributes
						// back into empty strings.
						if(regr.SEcatID!=string.Empty)
						{
							XmlAttribute atri=doc.CreateAttribute("catid");
							atri.Value=regr.SEcatID;
							atcoll.Append(atri);
						}
						if(regr.SEpropID!=string.Empty)
						{
							XmlAttribute atri=doc.CreateAttribute("propid");
							atri.Value=regr.SEpropID;
							atcoll.Append(atri);
						}
						if(regr.SEeopropID!=string.Empty)
						{
							XmlAttribute atri=doc.CreateAttribute("eopropid");
							atri.Value=regr.SEeopropID;
							atcoll.Append(atri);
						}
						newElem2.AppendChild(newElem);
					}
				}
				// The file is written only when the path has a file name after its last backslash.
				// A path ending in a backslash is not saved.
				int ind1=datenIV.LokalConfigName.LastIndexOf('\\');
				string pfadname=datenIV.LokalConfigName.Substring(ind1+1,datenIV.LokalConfigName.Length-ind1-1);
				if(pfadname!=string.Empty)
				{
					doc.Save(datenIV.LokalConfigName);
				}
			}
			catch(Exception ex)
			{
				throw ex;
			}
		}
		

		// Einstellen der Schnelleingabe aus XML
		public int EinstellenSchnellEingabe()
		{
            // Sets up quick input after loading. If selist holds groups,
            // SchnellEingabeEinfuegen(1,0) records the configuration flags as a new group,
            // inserted with position 0, and clears the flags. The group at index 1 is then
            // selected, its entries re-flag the matching originals, and
            // SchnellEingabeEinfuegen(0,1) adds the copies. If selist is empty, the configuration
            // flags are used directly, and a copy of group 0 is appended and selected as index 1.
            // The method returns 0.
            aktSchEingIndex = 0;
			if(selist.AnzahlSEG()>0)
			{
				this.SchnellEingabeEinfuegen(1,0);
				this.aktSchEingIndex=1;
				// Only subset collections are scanned, but each property instance is shared with
				// collection 0, so flags set here are seen there as well.
				for(int i=1;i<this.PropCollectionList.Count;i++)
				{
					PropertyDescriptorCollection pd2=(PropertyDescriptorCollection)PropCollectionList[i];
					for(int j=0;j<pd2.Count;j++)
					{
						EigenschaftenBase.DynamicProperty pdd=(EigenschaftenBase.DynamicProperty)pd2[j];
						// Only originals are considered here; quick-input copies have SchnellEing
						// 2.
						if(pdd.SchnellEing<=1)
						{
							Defin_GUI_Variable.SchnellEingabeGruppe asg=(Defin_GUI_Variable.SchnellEingabeGruppe)this.selist[aktSchEingIndex];
							for(int ii=0;ii<asg.AnzahlSEGEintrage();ii++)
							{
								Defin_GUI_Variable.SEGEintrag asge=(Defin_GUI_Variable.SEGEintrag)asg[ii];
								if(pdd.CatIdent==asge.SEcatID)
								{
									if(pdd.GetValue(null) is ErwObjekte.AllgErwObjekt)
									{
										if(pdd.PropIdent==asge.SEpropID)
										{
											// An empty eopropid flags the whole expandable object;
											// otherwise only the entry with that ID is flagged.
											if(asge.SEeopropID==string.Empty)
											{
												pdd.SchnellEing=1;
												break;
											}
											else
											{
												ErwObjekte.AllgErwObjekt aeo=(ErwObjekte.AllgErwObjekt)pdd.GetValue(null);
												for(int oo=0;oo<aeo.AnzahlEintrage();oo++)
												{
													ErwObjekte.ErwObjEintrag aeoo=(ErwObjekte.ErwObjEintrag)aeo[oo];
													if(asge.SEeopropID==aeoo.EintrID)
													{
														aeoo.EOSchnelleing=1;
														break;
													}
												}
											}
										}
									}
									else
									{
										if(pdd.PropIdent==asge.SEpropID)
										{
											// Objekt in Schnelleingabe einpflanzen
											pdd.SchnellEing=1;
											break;
										}
									}
								}
							}
						}
					}
				}
				this.SchnellEingabeEinfuegen(0,1);				
			}
			else
			{
				this.SchnellEingabeEinfuegen(1,1);
				Defin_GUI_Variable.SchnellEingabeGruppe asg=(Defin_GUI_Variable.SchnellEingabeGruppe)this.selist[0];
				Defin_GUI_Variable.SchnellEingabeGruppe asg1=new SchnellEingabeGruppe(asg);
				this.selist.NeueSchEingGruppe(asg1,-1);
				this.aktSchEingIndex=1;
			}
			return 0;
		}

		// Things that works in Schnelleingabe
		// adding,aktualisiert and deleting of properties
		public int SchnellEingabeEinfuegen(int stand,int seaktion)
		{
			if(selist.AnzahlSEG()>0)
			{
				Defin_GUI_Variable.SchnellEingabeGruppe asg=(Defin_GUI_Variable.SchnellEingabeGruppe)this.selist[aktSchEingIndex];
			}

			// For every collection, turns each flagged original into quick-input copies when
			// seaktion is 1, or clears its flag when seaktion is 0. With stand 1, the flags found
			// in collection 0 are also recorded as a new group 'values_from_configuration',
			// inserted into selist with position 0. The method returns 0.
			for(int jj=0;jj<this.PropCollectionList.Count;jj++)
			{
				PropertyDescriptorCollection pd=(PropertyDescriptorCollection)PropCollectionList[jj];
				// The count is taken before the loop, so copies appended to pd are not visited
				// again.
				int nn=pd.Count;

				Defin_GUI_Variable.SchnellEingabeGruppe asge=null;
				if(jj==0 && stand==1)
				{
					asge=new SchnellEingabeGruppe("values_from_configuration");
				}

				for(int i=0;i<nn;i++)
				{
					EigenschaftenBase.DynamicProperty pdd=(EigenschaftenBase.DynamicProperty)pd[i];
					if(pdd.SchnellEing!=0 || pdd.GetValue(null) is ErwObjekte.AllgErwObjekt)
					{
						if(!(pdd.GetValue(null) is ErwObjekte.AllgErwObjekt))
						{
							// The copy constructor reads PropVAktuell and ConvTAktuell, so they
							// are set here and cleared again once the copy exists.
							pdd.ConvTAktuell=pdd.Converter;
							pdd.PropVAktuell=pdd.GetValue(null);
						}
						else
						{
							ErwObjekte.AllgErwObjekt pdd2=(ErwObjekte.AllgErwObjekt)pdd.GetValue(null);
							// Expandable objects whose GetIDObjektName differs from the property
							// ident are skipped.
							if(pdd.PropIdent!=pdd2.GetIDObjektName()){continue;}

							for(int ii=0;ii<pdd2.AnzahlEintrage();ii++)
							{
								ErwObjekte.ErwObjEintrag eoe=(ErwObjekte.ErwObjEintrag)pdd2[ii];
								if(eoe.EOSchnelleing!=0)
								{
									System.ComponentModel.TypeConverter zTypConv2=null;
									System.Drawing.Design.UITypeEditor zTypEditor2=null;
									if(eoe.EintrTyp=="DropMenu")
									{
										zTypConv2=new FNameConverter();
										((FNameConverter)zTypConv2).InitString(eoe.EOWpdmenu);
									}
									if(eoe.EintrTyp=="ListView")
									{
										zTypConv2=new FNameConverter();
										((FNameConverter)zTypConv2).InitString(eoe.EOWpdmenu);
										zTypEditor2=new ListViewMenu_Editor();
										((ListViewMenu_Editor)zTypEditor2).InitListViewMenu(eoe.EOlvmenu);
									}
									if(seaktion==1)
									{
										// Each flagged entry of an expandable object gets its own
										// copy, whose converter is built from the entry's list
										// texts.
										DynamicProperty dyn1=NeueDPFuerSchnelleingabe(pdd,eoe,zTypConv2,zTypEditor2);
										pd.Add(dyn1);
									}
									else
									{
										// Because the same instances appear in several
										// collections, a flag cleared during pass 0 is already
										// cleared in later passes.
										eoe.EOSchnelleing=0;
									}
									if(asge!=null)
									{
										// Entry flags are recorded with the entry ID as eopropid.
										Defin_GUI_Variable.SEGEintrag asgeT=new SEGEintrag(pdd.CatIdent,pdd.PropIdent,eoe.EintrID);
										asge.NeuSEGEintrag(asgeT);
									}
								}
							}

							// normal EO
							if(pdd.SchnellEing==0){continue;}
							
							// Erw.Objekt verändern Schnelleing
							ErwObjekte.AllgErwObjekt aoj=new ErwObjekte.AllgErwObjekt(pdd2);
							// A flagged whole object is shown through a copy, so edits made in the
							// copy do not reach the stored object until they are written back.
							KonverterBase.FErweiterbareObjektConverterBase foRa=new KonverterBase.FErweiterbareObjektConverterBase(aoj);
							pdd.ConvTAktuell=foRa;
							pdd.PropVAktuell=aoj;
						}
						if(seaktion==1)
						{
							// The copy gets SchnellEing 2 and group 1 and is appended to the same
							// collection.
							DynamicProperty dyn1=new DynamicProperty(pdd,string.Empty,m_strTable.GetString("ParT_str_0014"),2,1,this);
							pd.Add(dyn1);
						}
						else
						{
							pdd.SchnellEing=0;
						}
						pdd.ConvTAktuell=null;
						pdd.PropVAktuell=null;
				
						if(asge!=null)
						{
							Defin_GUI_Variable.SEGEintrag asgeT=new SEGEintrag(pdd.CatIdent,pdd.PropIdent,string.Empty);
							asge.NeuSEGEintrag(asgeT);
						}
					}
				}

				if(asge!=null)
				{
					selist.NeueSchEingGruppe(asge,0);
				}
			}
			return 0;
		}


		/// <summary>
		/// Rebuilds the active group from the copies in collection 0. A plain copy is recorded as
		/// (category, ident, empty). An entry copy is recorded as (category, owner ident, entry
		/// ID), because its PropIdent is the entry ID and its EOpropIdent is the owner. The method
		/// returns 0.
		/// </summary>
		public int SchnellEingabeListAktualisieren()
		{
			PropertyDescriptorCollection pd=GetAllPropertiesBase();
			Defin_GUI_Variable.SchnellEingabeGruppe asg=(Defin_GUI_Variable.SchnellEingabeGruppe)this.selist[aktSchEingIndex];
			asg.LoeschenSEGEintrag();
			for(int i=0;i<pd.Count;i++)
			{
				EigenschaftenBase.DynamicProperty pdd=(EigenschaftenBase.DynamicProperty)pd[i];
				if(pdd.SchnellEing>=2)
				{
					if(pdd.EOpropIdent==string.Empty)
					{
						Defin_GUI_Variable.SEGEintrag asge=new SEGEintrag(pdd.CatIdent,pdd.PropIdent,string.Empty);
						asg.NeuSEGEintrag(asge);
					}
					else
					{
						Defin_GUI_Variable.SEGEintrag asge=new SEGEintrag(pdd.CatIdent,pdd.EOpropIdent,pdd.PropIdent);
						asg.NeuSEGEintrag(asge);
					}
				}
			}
			return 0;
		}


		/// <summary>
		/// Builds a quick-input property for one expandable-object entry, named 'entry (owner)',
		/// for example 'Width (Opening)'. Value, type and converter follow the entry type.
		/// Converters and editors passed in are used for list types; otherwise fresh ones are
		/// created. The property is editable, has group 1 and SchnellEing 2, and takes the entry ID
		/// as PropIdent. When the owner holds an expandable object, it also takes the owner ident
		/// as EOpropIdent and the entry's help-graphic name.
		/// </summary>
		public EigenschaftenBase.DynamicProperty NeueDPFuerSchnelleingabe(EigenschaftenBase.DynamicProperty dp,ErwObjekte.ErwObjEintrag eoe, System.ComponentModel.TypeConverter convt, System.Drawing.Design.UITypeEditor typeed)
		{
			string k1=eoe.EintrName+" ("+dp.PropName+")";

			object ww=null;
			Type zTyp=typeof(String);
			System.ComponentModel.TypeConverter zTypConv=null;
			System.Drawing.Design.UITypeEditor zTypEditor=null;
			if(eoe.EintrTyp=="DropMenu")
			{
				ww=eoe.EOWstring;
				if(convt==null){zTypConv=new FNameConverter();} else {zTypConv=convt;}
				zTypEditor=new System.Drawing.Design.UITypeEditor();
			}
			else if(eoe.EintrTyp=="ListView")
			{
				ww=eoe.EOWstring;
				if(convt==null){zTypConv=new FNameConverter();} else {zTypConv=convt;}
				if(typeed==null){zTypEditor=new ListViewMenu_Editor();} else {zTypEditor=typeed;}
			}
			else if(eoe.EintrTyp=="JaNein")
			{
				ww=eoe.EOWjanein;
				zTyp=typeof(Boolean);
				zTypConv=new __CheckBoxConverter();
				zTypEditor=new __CheckBoxEditor();
			}
			else if(eoe.EintrTyp=="double")
			{
				ww=eoe.EOWdouble;
				zTypConv=new Fdouble();
				(((Fdouble)zTypConv)).UmrandungStelle=eoe.UmrandZahl;
				zTypEditor=new System.Drawing.Design.UITypeEditor();
			}
			else if(eoe.EintrTyp=="double_a")
			{
				ww=eoe.EOWdouble;
				zTypConv=new Converter_Dimension();
				zTypEditor=new System.Drawing.Design.UITypeEditor();
			}
			else if(eoe.EintrTyp=="int")
			{
				ww=eoe.EOWint;
				zTypConv=new Int32Converter();
				zTypEditor=new System.Drawing.Design.UITypeEditor();
			}
			else
			{
				ww=eoe.EOWstring;
				zTypConv=new StringConverter();
				zTypEditor=new System.Drawing.Design.UITypeEditor();
			}
			
			string hgbezeich=dp.HGBezeichnung;
			string dpddnameident=dp.DDNameIdent;
			if(dp.GetValue(null) is ErwObjekte.AllgErwObjekt && eoe!=null)
			{
				hgbezeich=eoe.EO_hgBezeichnung;
				dpddnameident=eoe.EO_ddNameIdent;
			}

			DynamicProperty dyn1=new DynamicProperty(k1,ww,eoe.Beschreibung,dp.PropCategory,dp.CatIdent,dpddnameident,
				dp.OkCanIdent,dp.AktKartIdent,dp.ParInTV,zTyp,zTypConv,false,false,1,eoe.EintrID,hgbezeich,
				zTypEditor, eoe.Multip,2, dp.SaveWertToNOI, eoe.EintrTyp,this);
			if(dp.GetValue(null) is ErwObjekte.AllgErwObjekt)
			{
				dyn1.EOpropIdent=dp.PropIdent;
			}
			if(eoe.EintrTyp=="double_a" && eoe!=null)
			{
				dyn1.DecimalPlaces=eoe.UmrandZahl;
			}
			return dyn1;
		}


		// Fuer alle Property,wechseln bei allgemeiner Eingabe
		public void SchnelleingabeAktualisieren(int pgrnr)
		{
			// Copies values edited in the view back into stored properties: those in collection 0,
			// and those in subset pgrnr, or in every subset when pgrnr is negative. Entry copies
			// write into the matching entry of their owner object, converted to the entry type,
			// and the view's own object copy is updated too. Other properties with a quick-input
			// flag and the same name and ident receive the view value. GetAllProperties(j) changes
			// AktPrGrIndex, so it is saved here and restored at the end.
			int aPgrIndex=this.AktPrGrIndex;
			for(int i=0;i<PropertyCollectionAkt.Count;i++)
			{
				EigenschaftenBase.DynamicProperty dyS=(EigenschaftenBase.DynamicProperty)PropertyCollectionAkt[i];
				for(int j=0;j<PropCollectionList.Count;j++)
				{
					if(j<=0 || j==pgrnr || pgrnr<0)
					{
						PropertyDescriptorCollection pdc=GetAllProperties(j);
						for(int ii=0;ii<pdc.Count;ii++)
						{
							EigenschaftenBase.DynamicProperty dyL=(EigenschaftenBase.DynamicProperty)pdc[ii];
							if(dyS.CatIdent==dyL.CatIdent)
							{
								if((dyL.GetValue(null) is ErwObjekte.AllgErwObjekt) && dyS.EOpropIdent!=string.Empty)
								{
									if(dyS.EOpropIdent==dyL.PropIdent)
									{
										// in der entsprechenden Property nach EOPropIdent gesucht
										ErwObjekte.AllgErwObjekt aeo=(ErwObjekte.AllgErwObjekt)dyL.GetValue(null);
										for(int jj=0;jj<aeo.AnzahlEintrage();jj++)
										{
											ErwObjekte.ErwObjEintrag aeoei=(ErwObjekte.ErwObjEintrag)aeo[jj];
											if(dyS.PropIdent==aeoei.EintrID)
											{
												if(aeoei.EintrTyp=="DropMenu")
												{
													aeoei.EOWstring=dyS.GetValue(null).ToString();
													// The list position is updated only when the text is
													// found; otherwise EOWint keeps its previous value.
													int dind0=aeoei.SuchenPDIndex(aeoei.EOWstring);
													if(dind0>=0){aeoei.EOWint=dind0;}
												}
												else if(aeoei.EintrTyp=="ListView")
												{
													aeoei.EOWstring=dyS.GetValue(null).ToString();
													int dind0=aeoei.SuchenPDIndex(aeoei.EOWstring);
													if(dind0>=0){aeoei.EOWint=dind0;}
												}
												else if(aeoei.EintrTyp=="JaNein")
												{
													aeoei.EOWstring=dyS.GetValue(null).ToString();
													aeoei.EOWjanein=false;
													string hSdVaue=aeoei.EOWstring.Trim(' ');
													if(hSdVaue.ToLower()=="true" || hSdVaue=="1")
													{
														aeoei.EOWjanein=true;
													}
												}
												else if(aeoei.EintrTyp=="double")
												{
													aeoei.EOWstring=dyS.GetValue(null).ToString();
													aeoei.EOWdouble=Dormebex.NBase.NKonverter.NBaseKonverter.DoubleStringToDouble(aeoei.EOWstring);
												}
												else if(aeoei.EintrTyp=="double_a")
												{
													aeoei.EOWstring=dyS.GetValue(null).ToString();
													aeoei.EOWdouble=Dormebex.NBase.NKonverter.NBaseKonverter.DoubleStringToDouble(aeoei.EOWstring);
												}
												else if(aeoei.EintrTyp=="int")
												{
													aeoei.EOWstring=dyS.GetValue(null).ToString();
													// short.Parse throws on non-integer text or on
													// values outside the short range.
													aeoei.EOWint=short.Parse(aeoei.EOWstring);
												}
												else if(aeoei.EintrTyp=="string")
												{
													aeoei.EOWstring=dyS.GetValue(null).ToString();
												}

												// Falls Aufklappen noetig
												AktErwObjBeiSchnelleingabe_Einzeleingabewert(aeoei,
													dyL.CatIdent,dyS.EOpropIdent,dyS.PropIdent);
												break;
											}
										}
									}
								}
								else
								{
									if(dyL.SchnellEing!=0 && dyS.Name==dyL.Name && dyS.PropIdent==dyL.PropIdent)
									{
										// Update
										object osko=dyS.GetValue(null);
										dyL.SetValue(null,osko);
									}
								}
							}
						}
					}
				}
			}

			this.AktPrGrIndex=aPgrIndex;			
		}

		// Erw ObjekteInhalte
		public void AllgErwObjektAktualisieren1(int egruppe)
		{
			// For each expandable object in the view, first pushes its entry values into the
			// matching quick-input copies. Then every expandable-object property of the same name
			// in collection 0 is replaced with a fresh copy of the view object. Because the
			// subsets share instances with collection 0, they see the new value as well.
			for(int i=0;i<PropertyCollectionAkt.Count;i++)
			{
				EigenschaftenBase.DynamicProperty dyS=(EigenschaftenBase.DynamicProperty)PropertyCollectionAkt[i];
				if(dyS.GetValue(null) is ErwObjekte.AllgErwObjekt)
				{
					PropertyDescriptorCollection pdc=GetAllPropertiesBase();
					ErwObjekte.AllgErwObjekt aeo=(ErwObjekte.AllgErwObjekt)dyS.GetValue(null);
					AktEinzeleingabewertBeiSchnelleingabe_ErwObj(pdc,aeo,dyS.CatIdent,dyS.PropIdent);
					for(int ii=0;ii<pdc.Count;ii++)
					{
						EigenschaftenBase.DynamicProperty dyL=(EigenschaftenBase.DynamicProperty)pdc[ii];
						if(dyL.GetValue(null) is ErwObjekte.AllgErwObjekt)
						{
							if(dyS.Name==dyL.Name)
							{
								// Update
								ErwObjekte.AllgErwObjekt aeo1=(ErwObjekte.AllgErwObjekt)dyS.GetValue(null);
								ErwObjekte.AllgErwObjekt aeo2=(ErwObjekte.AllgErwObjekt)dyL.GetValue(null);
								ErwObjekte.AllgErwObjekt aeo21=new ErwObjekte.AllgErwObjekt(aeo1);
								dyL.SetValue(null,aeo21);
							}
						}
					}
				}
			}
		}


		// Aktualisieren Einzeleingabeinhalt beim Eingabewechsel
		public void AktErwObjBeiSchnelleingabe_Einzeleingabewert(ErwObjekte.ErwObjEintrag eoe,
			string catid,string propid,string eopropid)
		{
			// Copies all four value fields of eoe into the entry with ID eopropid inside the view
			// object that matches catid and propid. Callers pass the owner ident as propid and the
			// entry ID as eopropid.
			for(int i=0;i<PropertyCollectionAkt.Count;i++)
			{
				EigenschaftenBase.DynamicProperty dyS=(EigenschaftenBase.DynamicProperty)PropertyCollectionAkt[i];
				if( (dyS.GetValue(null) is ErwObjekte.AllgErwObjekt) && dyS.CatIdent==catid
					&& dyS.PropIdent==propid)
				{
					ErwObjekte.AllgErwObjekt aeo1=(ErwObjekte.AllgErwObjekt)dyS.GetValue(null);
					
					// ErweiterbareObjektEintrag suchen
					for(int ii=0;ii<aeo1.AnzahlEintrage();ii++)
					{
						ErwObjekte.ErwObjEintrag eoe1=(ErwObjekte.ErwObjEintrag)aeo1[ii];
						if(eoe1.EintrID==eopropid)
						{
							eoe1.EOWdouble=eoe.EOWdouble;
							eoe1.EOWint=eoe.EOWint;
							eoe1.EOWjanein=eoe.EOWjanein;
							eoe1.EOWstring=eoe.EOWstring;
							break;
						}
					}
				}
			}
		}

		// Aktualisieren Einzeleingabeinhalt beim zweckfremden umpfriemeln
		public void AktEinzeleingabewertBeiSchnelleingabe_ErwObj(PropertyDescriptorCollection pb,ErwObjekte.AllgErwObjekt aeo,string catid,string propid)
		{
			// Works in the opposite direction. For each quick-input copy (SchnellEing 2 or more)
			// of an entry of the object identified by catid and propid, it sets the copy's value
			// from the entry field that matches the entry type.
			for(int i=0;i<pb.Count;i++)
			{
				EigenschaftenBase.DynamicProperty dyS=(EigenschaftenBase.DynamicProperty)pb[i];
				if(dyS.SchnellEing>=2 && !(dyS.GetValue(null) is ErwObjekte.AllgErwObjekt) 
					&& dyS.CatIdent==catid && dyS.EOpropIdent==propid)
				{
					for(int jj=0;jj<aeo.AnzahlEintrage();jj++)
					{
						ErwObjekte.ErwObjEintrag aeoei=(ErwObjekte.ErwObjEintrag)aeo[jj];
						if(dyS.PropIdent==aeoei.EintrID)
						{
							if(aeoei.EintrTyp=="DropMenu")
							{
								dyS.SetValue(null,aeoei.EOWstring);
							}
							else if(aeoei.EintrTyp=="ListView")
							{
								dyS.SetValue(null,aeoei.EOWstring);
							}
							else if(aeoei.EintrTyp=="JaNein")
							{
								dyS.SetValue(null,aeoei.EOWjanein);
							}
							else if(aeoei.EintrTyp=="double")
							{
								dyS.SetValue(null,aeoei.EOWdouble);
							}
							else if(aeoei.EintrTyp=="double_a")
							{
								dyS.SetValue(null,aeoei.EOWdouble);
							}
							else if(aeoei.EintrTyp=="int")
							{
								dyS.SetValue(null,aeoei.EOWint);
							}
							else if(aeoei.EintrTyp=="string")
							{
								dyS.SetValue(null,aeoei.EOWstring);
							}
						}
					}
				}
			}
		}


		// Modifizieren Schnelleingabe
		public void SchnellEingabeModifizieren(EigenschaftenBase.DynamicProperty pd,int prnr,
			string cmtext,string propidEO)
		{
			// Handles the two context-menu commands for collection prnr, which falls back to 0
			// when out of range. The command is identified by comparing cmtext with the menu texts
			// from the string table. Insert flags the matching original and appends a copy. Remove
			// deletes the copy with SchnellEing 2 and clears the flag on its original.
			if(prnr<0 || prnr>=this.PropCollectionList.Count){prnr=0;}
			System.ComponentModel.PropertyDescriptorCollection pbz1=(System.ComponentModel.PropertyDescriptorCollection)PropCollectionList[prnr];
			int n1=pbz1.Count;

			if(cmtext==m_strTable.GetString("ParT_str_0018"))
			{
				//Einfuegen
				for(int ii=0;ii<n1;ii++)
				{
					// n1 was taken before the loop, so a copy appended here is not revisited.
					EigenschaftenBase.DynamicProperty dyL=(EigenschaftenBase.DynamicProperty)pbz1[ii];
					if(dyL.PropIdent==pd.PropIdent && dyL.CatIdent==pd.CatIdent)
					{
						string hst1=m_strTable.GetString("ParT_str_0014");

						if(dyL.GetValue(null) is ErwObjekte.AllgErwObjekt)
						{
							// In der entsprechenden Property nach EOPropIdent gesucht
							ErwObjekte.AllgErwObjekt aeo=(ErwObjekte.AllgErwObjekt)dyL.GetValue(null);
							// For an entry of an expandable object, only that entry is flagged and
							// copied, and the method returns after the first match. An unknown
							// entry ID returns without any change.
							if(propidEO!=string.Empty)
							{
								ErwObjekte.ErwObjEintrag aeoei=aeo.SuchenEintragNachID(propidEO);
								if(aeoei!=null)
								{
									System.ComponentModel.TypeConverter zTypConv2=null;
									System.Drawing.Design.UITypeEditor zTypEditor2=null;
									if(aeoei.EintrTyp=="DropMenu")
									{
										zTypConv2=new FNameConverter();
										((FNameConverter)zTypConv2).InitString(aeoei.EOWpdmenu);
									}
									if(aeoei.EintrTyp=="ListView")
									{
										zTypConv2=new FNameConverter();
										((FNameConverter)zTypConv2).InitString(aeoei.EOWpdmenu);
										zTypEditor2=new ListViewMenu_Editor();
										((ListViewMenu_Editor)zTypEditor2).InitListViewMenu(aeoei.EOlvmenu);
									}
									aeoei.EOSchnelleing=1;
									DynamicProperty dyn2=NeueDPFuerSchnelleingabe(dyL,aeoei,zTypConv2,zTypEditor2);
									pbz1.Add(dyn2);
									dyL.ConvTAktuell=null;
									return;
								}
								return;
							}
							else
							{
								// Without an entry ID, the whole object is offered through a copy
								// of it.
								dyL.SchnellEing=1;                        
								ErwObjekte.AllgErwObjekt aoj=new ErwObjekte.AllgErwObjekt(aeo);
								KonverterBase.FErweiterbareObjektConverterBase foRa=new KonverterBase.FErweiterbareObjektConverterBase(aoj);
								dyL.ConvTAktuell=foRa;
								dyL.PropVAktuell=aoj;
							}
						}
						else
						{
							dyL.SchnellEing=1;
							dyL.ConvTAktuell=dyL.Converter;
							dyL.PropVAktuell=dyL.GetValue(null);
						}						
						// The copy reads PropVAktuell and ConvTAktuell, which are cleared right
						// after.
						DynamicProperty dyn1=new DynamicProperty(dyL,string.Empty,hst1,2,1,this);
						pbz1.Add(dyn1);
						dyL.ConvTAktuell=null;
						dyL.PropVAktuell=null;
					}
				}
			}
			else if(cmtext==m_strTable.GetString("ParT_str_0019"))
			{
				//Loeschen
				for(int ii=0;ii<n1;ii++)
				{
					EigenschaftenBase.DynamicProperty dyL=(EigenschaftenBase.DynamicProperty)pbz1[ii];
					string httrww=pd.PropIdent;
					// An entry copy carries the entry ID as its PropIdent, so propidEO, when
					// given, is the ident to remove.
					if(propidEO!=string.Empty){httrww=propidEO;}
					if(dyL.SchnellEing==2 && dyL.PropIdent==httrww 
						&& dyL.CatIdent==pd.CatIdent)
					{
						pbz1.RemoveAt(ii);
						for(int jj=0;jj<n1;jj++)
						{
							EigenschaftenBase.DynamicProperty dyLL=(EigenschaftenBase.DynamicProperty)pbz1[jj];
							if(dyLL.CatIdent==dyL.CatIdent)
							{
								// After the removal, the flag is cleared on the original. For an
								// entry copy this is the flag on the owner's entry; otherwise it
								// is the flag on the property with the same ident.
								if(dyLL.GetValue(null) is ErwObjekte.AllgErwObjekt && dyL.EOpropIdent!=string.Empty)
								{
									// In der entsprechenden Property nach EOPropIdent gesucht
									if(dyLL.PropIdent==dyL.EOpropIdent)
									{
										ErwObjekte.AllgErwObjekt aeo=(ErwObjekte.AllgErwObjekt)dyLL.GetValue(null);
										for(int oo=0;oo<aeo.AnzahlEintrage();oo++)
										{
											ErwObjekte.ErwObjEintrag aeoei=(ErwObjekte.ErwObjEintrag)aeo[oo];
											if(dyL.PropIdent==aeoei.EintrID)
											{
												aeoei.EOSchnelleing=0;
												return;
											}
										}
										return;
									}
								}
								else
								{
									if(dyLL.PropIdent==dyL.PropIdent)
									{
										dyLL.SchnellEing=0;
										return;
									}
								}
							}
						}
						return;
					}
				}
			}
		}


		// Suchen eines Objektes in den normalen Propertys
		public int SuchenObjektNachIdentifikator(string catid,string propid,string propidEO,
			ref string wstring,ref double wdouble,ref bool wbool,ref int wint)
		{
			// Looks up a value among the originals of collection 0 and returns a type code: 1
			// drop-down, 2 list view, 3 yes/no, 4 double or double_a, 5 int, 6 string, and 0 when
			// nothing is found. The ref values are reset first and then filled from the match. An
			// empty category on the object or property matches any catid. A list value whose text
			// is not in the converter's list is not returned, and the search continues.
			propidEO=string.Empty;
			wstring=string.Empty;
			wdouble=0;
			wbool=false;
			wint=0;
			PropertyDescriptorCollection pbz=GetAllPropertiesBase();
			for(int i=0;i<pbz.Count;i++)
			{
				EigenschaftenBase.DynamicProperty dyL=(EigenschaftenBase.DynamicProperty)pbz[i];
				if(dyL.SchnellEing<=1)
				{
					if(dyL.GetValue(null) is ErwObjekte.AllgErwObjekt)
					{
						string catID=((ErwObjekte.AllgErwObjekt)dyL.GetValue(null)).GetIDeoName();
						if(catID==catid || catID==string.Empty)
						{
							// In der entsprechenden Property nach EOPropIdent gesucht
							ErwObjekte.AllgErwObjekt aeo=(ErwObjekte.AllgErwObjekt)dyL.GetValue(null);
							for(int jj=0;jj<aeo.AnzahlEintrage();jj++)
							{
								ErwObjekte.ErwObjEintrag aeoei=(ErwObjekte.ErwObjEintrag)aeo[jj];
								if(propid==aeoei.EintrID)
								{
									wstring=aeoei.EOWstring;
									wdouble=aeoei.EOWdouble;
									wbool=aeoei.EOWjanein;
									wint=aeoei.EOWint;

									if(aeoei.EintrTyp=="DropMenu"){return 1;}
									else if(aeoei.EintrTyp=="ListView"){return 2;}
									else if(aeoei.EintrTyp=="JaNein"){return 3;}
									else if(aeoei.EintrTyp=="double"){return 4;}
									else if(aeoei.EintrTyp=="double_a"){return 4;}
									else if(aeoei.EintrTyp=="int"){return 5;}
									else if(aeoei.EintrTyp=="string"){return 6;}
								}
							}
						}
					}
					else
					{
						if(dyL.CatIdent==catid || dyL.CatIdent==string.Empty)
						{
							if(dyL.PropIdent==propid)
							{
								wstring=dyL.GetValue(null).ToString();
								if(dyL.EingFeldTyp=="DropMenu")
								{	
									FNameConverter fnc=(FNameConverter)dyL.Converter;
									wint=fnc.SuchenString(wstring);
									if(wint>=0){return 1;}
								}
								else if(dyL.EingFeldTyp=="ListView")
								{	
									FNameConverter fnc=(FNameConverter)dyL.Converter;
									wint=fnc.SuchenString(wstring);
									if(wint>=0){return 2;}
								}
								else if(dyL.EingFeldTyp=="JaNein")
								{
									wbool=false;
									if(wstring.ToLower()=="true" || wstring.ToString()=="1")
									{
										wbool=true;
									}
									return 3;
								}
								else if(dyL.EingFeldTyp=="double" || dyL.EingFeldTyp=="double_a")
								{
									if(wstring!=string.Empty)
									{
										wdouble=Dormebex.NBase.NKonverter.NBaseKonverter.DoubleStringToDouble(wstring);
									}
									return 4;
								}
								else if(dyL.EingFeldTyp=="int")
								{
									if(wstring!=string.Empty)
									{
										wint=int.Parse(wstring);
									}
									return 5;
								}
								else if(dyL.EingFeldTyp=="string")
								{
									return 6;
								}
							}
						}
					}
				}
			}
			return 0;
		}


		/// <summary>
		/// Writes a value into every matching property or entry in the subset collections. There is
		/// no early return, so a property present in several subsets is written once per subset.
		/// List values use indexnr when it is a valid position, and the text otherwise.
		/// </summary>
		public int SchreibenObjektNachIdentifikator(string catid,string propid,string propidEO,string wstring,int indexnr)
		{
			propidEO=string.Empty;
			for(int jj=1;jj<PropCollectionList.Count;jj++)
			{
				PropertyDescriptorCollection pbz=(PropertyDescriptorCollection)PropCollectionList[jj];
				for(int i=0;i<pbz.Count;i++)
				{
					EigenschaftenBase.DynamicProperty dyL=(EigenschaftenBase.DynamicProperty)pbz[i];
					{
						if(dyL.GetValue(null) is ErwObjekte.AllgErwObjekt)
						{
							string catID=((ErwObjekte.AllgErwObjekt)dyL.GetValue(null)).GetIDeoName();
							if(catID==catid || catID==string.Empty)
							{
								// In der entsprechenden Property nach EOPropIdent gesucht
								ErwObjekte.AllgErwObjekt aeo=(ErwObjekte.AllgErwObjekt)dyL.GetValue(null);
								for(int jjj=0;jjj<aeo.AnzahlEintrage();jjj++)
								{
									ErwObjekte.ErwObjEintrag aeoei=(ErwObjekte.ErwObjEintrag)aeo[jjj];
									if(propid==aeoei.EintrID)
									{
										if(aeoei.EintrTyp=="DropMenu")
										{
											if(indexnr>=0 && indexnr<aeoei.EOWpdmenu.Length)
											{
												aeoei.EOWint=indexnr;
												aeoei.EOWstring=aeoei.EOWpdmenu[indexnr];
											}
											else
											{
												aeoei.EOWstring=wstring;
												// An unknown text is kept, but the position is set
												// to 0: with list A, B, C, the text 'D' gives
												// EOWstring 'D' and EOWint 0.
												int bbs=Math.Max(0,aeoei.SuchenPDIndex(wstring));
												aeoei.EOWint=bbs;
											}
										}
										else if(aeoei.EintrTyp=="ListView")
										{
											if(indexnr>=0 && indexnr<aeoei.EOWpdmenu.Length)
											{
												aeoei.EOWint=indexnr;
												aeoei.EOWstring=aeoei.EOWpdmenu[indexnr];
											}
											else
											{
												aeoei.EOWstring=wstring;
												int bbs=Math.Max(0,aeoei.SuchenPDIndex(wstring));
												aeoei.EOWint=bbs;
											}
										}
										else if(aeoei.EintrTyp=="JaNein")
										{
											aeoei.EOWstring=wstring;
											aeoei.EOWjanein=false;
											string hSdVaue=wstring.Trim(' ');
											if(hSdVaue.ToLower()=="true" || hSdVaue=="1")
											{
												aeoei.EOWjanein=true;
											}
										}
										else if(aeoei.EintrTyp=="double")
										{
											aeoei.EOWstring=wstring;
											aeoei.EOWdouble=Dormebex.NBase.NKonverter.NBaseKonverter.DoubleStringToDouble(wstring);
										}
										else if(aeoei.EintrTyp=="double_a")
										{
											aeoei.EOWstring=wstring;
											aeoei.EOWdouble=Dormebex.NBase.NKonverter.NBaseKonverter.DoubleStringToDouble(wstring);
										}
										else if(aeoei.EintrTyp=="int")
										{
											aeoei.EOWstring=wstring;
											aeoei.EOWint=short.Parse(wstring);
										}
										else if(aeoei.EintrTyp=="string")
										{
											aeoei.EOWstring=wstring;
										}
									}
								}
							}
						}
						else
						{
							if(dyL.CatIdent==catid || dyL.CatIdent==string.Empty)
							{
								if(dyL.PropIdent==propid)
								{
									if(dyL.EingFeldTyp=="DropMenu")
									{	
										FNameConverter fnc=(FNameConverter)dyL.Converter;
										string wstring1=wstring;
										// For plain list properties, any indexnr of 0 or more
										// selects the converter text, and a negative one keeps
										// wstring.
										if(indexnr>=0){wstring1=fnc.GetString(indexnr);}
										dyL.SetValue(null,wstring1);
									}
									else if(dyL.EingFeldTyp=="ListView")
									{	
										FNameConverter fnc=(FNameConverter)dyL.Converter;
										string wstring1=wstring;
										if(indexnr>=0){wstring1=fnc.GetString(indexnr);}
										dyL.SetValue(null,wstring1);
									}
									else if(dyL.EingFeldTyp=="JaNein")
									{
										bool wboo=false;
										if(wstring.ToString().ToLower()=="true" || wstring.ToString()=="1")
										{
											wboo=true;
										}
										dyL.SetValue(null,wboo);
									}
									else if(dyL.EingFeldTyp=="double" || dyL.EingFeldTyp=="double_a")
									{
										double wboo=0;
										if(wstring!="")
										{
											wboo=Dormebex.NBase.NKonverter.NBaseKonverter.DoubleStringToDouble(wstring);
										}
										dyL.SetValue(null,wboo);
									}
									else if(dyL.EingFeldTyp=="int")
									{
										int wboo=int.Parse(wstring);
										dyL.SetValue(null,wboo);
									}
									else if(dyL.EingFeldTyp=="string")
									{
										dyL.SetValue(null,wstring);
									}
								}
							}
						}
					}
				}
			}
			return 0;
		}
		

		// Akualisieren der Identifikatoren
		public int AktualisierenIdentifikatorenFuerDormerio(int aktEing,int okcan,int aktkart)
		{
			// Sets OkCanIdent and AktKartIdent on every property in the subset collections whose
			// group equals aktEing. Collection 0 sees the change through the shared instances. The
			// method returns 0.
			for(int jj=1;jj<this.PropCollectionList.Count;jj++)
			{
				PropertyDescriptorCollection ppd=(PropertyDescriptorCollection)this.PropCollectionList[jj];
				for(int ii=0;ii<ppd.Count;ii++)
				{
					EigenschaftenBase.DynamicProperty dyL=(EigenschaftenBase.DynamicProperty)ppd[ii];
					if(dyL.AktiveEing==aktEing)
					{
						dyL.OkCanIdent=okcan;
						dyL.AktKartIdent=aktkart;
					}
				}
			}
			return 0;
		}
		

		// Anzeigen der einzelnen Tabs
		public virtual void AktualisierenPG(int egruppe)
		{
			// Rebuilds the view from collection prGrNr, taking the properties whose group equals
			// egruppe. Expandable objects are wrapped around a copy, so edits in the view stay
			// separate until AllgErwObjektAktualisieren1 or SchnelleingabeAktualisieren write them
			// back. All other properties are added as the stored instance itself. AktPrGrIndex is
			// left at -1, so GetProperties then returns this view.
			AktPrGrIndex=prGrNr;
			PropertyDescriptorCollection pd=GetAllProperties();
			this.PropertyCollectionAkt.Clear();
			for(int i=0;i<pd.Count;i++)
			{
				EigenschaftenBase.DynamicProperty dyp=(EigenschaftenBase.DynamicProperty)pd[i];
				if(egruppe==dyp.AktiveEing)
				{
					if ((dyp.GetValue(null) is ErwObjekte.AllgErwObjekt))
					{
						ErwObjekte.AllgErwObjekt aeo1=(ErwObjekte.AllgErwObjekt)dyp.GetValue(null);
						ErwObjekte.AllgErwObjekt aeo2=new ErwObjekte.AllgErwObjekt(aeo1);
						KonverterBase.FErweiterbareObjektConverterBase foRa=new KonverterBase.FErweiterbareObjektConverterBase(aeo2);
						dyp.ConvTAktuell=foRa;
						dyp.PropVAktuell=aeo2;
					}
					if(dyp.ConvTAktuell!=null && dyp.PropVAktuell!=null)
					{
						DynamicProperty dyp1=new DynamicProperty(dyp,dyp.IsReadOnly,this);
						this.PropertyCollectionAkt.Add(dyp1);
					}
					else
					{
						this.PropertyCollectionAkt.Add(pd[i]);
					}
				}
				// The transient slots are cleared for every property, whether or not it was shown.
				dyp.ConvTAktuell=null;
				dyp.PropVAktuell=null;
			}
			AktPrGrIndex=-1;
		}
		

		/// <summary>
		/// Fills the menu with the insert and remove items from the string table, enabling exactly
		/// one of them. The state is taken from collection 0. Any property with the same ident and
		/// category, copies included, whose flag is above 0 enables remove. With propidEO, the flag
		/// of that entry in pd's object decides instead. SchnellEingabeModifizieren compares
		/// against the same texts.
		/// </summary>
		public void PGKontextMenuEinfuellen(ref System.Windows.Forms.ContextMenu cm,DynamicProperty pd,string propidEO)
		{
			string catid=pd.CatIdent;
			string propid=pd.PropIdent;

			cm.MenuItems.Clear();
			// Suchen nach Objekt-->Schnelleingabe im vollen Umfang
			PropertyDescriptorCollection pbz=GetAllPropertiesBase();
			bool bschnelleing=false;
			for(int i=0;i<pbz.Count;i++)
			{
				EigenschaftenBase.DynamicProperty dyL=(EigenschaftenBase.DynamicProperty)pbz[i];
				if(propid==dyL.PropIdent && catid==dyL.CatIdent)
				{
					int sch1=dyL.SchnellEing;
					if(propidEO!=string.Empty && pd.GetValue(null) is Dormebex.BeltaNo.ErwObjekte.AllgErwObjekt)
					{
						Dormebex.BeltaNo.ErwObjekte.AllgErwObjekt aeo=(Dormebex.BeltaNo.ErwObjekte.AllgErwObjekt)pd.GetValue(null);
						Dormebex.BeltaNo.ErwObjekte.ErwObjEintrag aeoei=aeo.SuchenEintragNachID(propidEO);
						if(aeoei==null){continue;}
						sch1=aeoei.EOSchnelleing;
					}
					if(sch1>0)
					{
						bschnelleing=true;
					}
				}
			}

			System.Windows.Forms.MenuItem mi7=new System.Windows.Forms.MenuItem("-");
			string hst2=m_strTable.GetString("ParT_str_0018");
			string hst3=m_strTable.GetString("ParT_str_0019");
			System.Windows.Forms.MenuItem mi1;
			System.Windows.Forms.MenuItem mi2;
			mi1=new System.Windows.Forms.MenuItem(hst2);
			mi2=new System.Windows.Forms.MenuItem(hst3);
			if(bschnelleing)
			{
				mi1.Enabled=false;
				mi2.Enabled=true;
			}
			else
			{
				mi1.Enabled=true;
				mi2.Enabled=false;
			}
			cm.MenuItems.Add(mi1);
			cm.MenuItems.Add(mi2);
		}

		/// <summary>
		/// Returns the help-graphic name of pd itself, or of its entry propidEO when pd holds an
		/// expandable object. The result is empty when that entry is not found.
		/// </summary>
		public string BezeichnungAktiveObjektInHilfsgrafik(DynamicProperty pd,string propidEO)
		{	
			string sho=string.Empty;
			if(propidEO==string.Empty)
			{
				sho=pd.HGBezeichnung;
			}
			else if(pd.GetValue(null) is Dormebex.BeltaNo.ErwObjekte.AllgErwObjekt)
			{
				Dormebex.BeltaNo.ErwObjekte.AllgErwObjekt aeo=(Dormebex.BeltaNo.ErwObjekte.AllgErwObjekt)pd.GetValue(null);
				Dormebex.BeltaNo.ErwObjekte.ErwObjEintrag aeoei=aeo.SuchenEintragNachID(propidEO);
				if(aeoei!=null)
				{
					sho=aeoei.EO_hgBezeichnung;
				}
			}
			return sho;
		}

		/// <summary>
		/// For quick-input copies of entries, builds the category identifier from the owner: object
		/// name, then '-xxxEOxxx-', then owner ident, as in 'EO1-xxxEOxxx-P1'. Other properties,
		/// and copies whose owner is not found, return CatIdent.
		/// </summary>
		public string GetKategorieIdentifikator(Dormebex.BeltaNo.NEigenschaftenBase.EigenschaftenBase.DynamicProperty pd)
		{
			// Aendern der Katalogidentifikation wenn es erw.Obj-Eintrag ist
			string katIdent=pd.CatIdent;
			if(pd.EOpropIdent!=string.Empty)
			{
				string catID=pd.CatIdent;
				string idpID=pd.EOpropIdent;
				PropertyDescriptorCollection pbz=GetAllPropertiesBase();
				for(int i=0;i<pbz.Count;i++)
				{
					EigenschaftenBase.DynamicProperty dyL=(EigenschaftenBase.DynamicProperty)pbz[i];
					if(dyL.GetValue(null) is Dormebex.BeltaNo.ErwObjekte.AllgErwObjekt 
						&& catID==dyL.CatIdent && idpID==dyL.PropIdent)
					{
						katIdent=((Dormebex.BeltaNo.ErwObjekte.AllgErwObjekt)dyL.GetValue(null)).GetIDeoName();
						katIdent=katIdent+"-xxxEOxxx-"+dyL.PropIdent;
						break;
					}
				}
			}
			return katIdent;
		}


		/// <summary>
		/// Serialises every property in collection 0 with a non-zero SaveWertToNOI into one string
		/// of the form 'category;ident;value'. List values are written as 0-based positions and
		/// omitted when the text is not in the list. Expandable objects append ';name=value' per
		/// entry, as in 'C;P;a=2;b=0.5', with list entries written as positions that default to 0.
		/// SetStringArrayFuerBlob reads this format back.
		/// </summary>
		public virtual ArrayList GetStringArrayFuerBlob()
		{
			ArrayList wa=new ArrayList();
			PropertyDescriptorCollection dynpro=GetAllPropertiesBase();           
			for(int i=0;i<dynpro.Count;i++)
			{
				EigenschaftenBase.DynamicProperty dyp=(EigenschaftenBase.DynamicProperty)dynpro[i];
				if(dyp.SaveWertToNOI!=0)
				{
					// Neuer Mechanismus
					if(dyp.EingFeldTyp=="DropMenu")
					{
						string wert=dyp.GetValue(null).ToString();
                        FNameConverter ftd = (FNameConverter)dyp.Converter;
						int wind=ftd.SuchenString(wert);
						if(wind>=0)
						{
							string aenin=dyp.CatIdent+";"+dyp.PropIdent+";"+wind.ToString();
							// AddAttribut
							wa.Add(aenin);
						}
					}
					else if(dyp.EingFeldTyp=="ListView")
					{
						string wert=dyp.GetValue(null).ToString();
                        FNameConverter ftd = (FNameConverter)dyp.Converter;
						int wind=ftd.SuchenString(wert);
						if(wind>=0)
						{
							string aenin=dyp.CatIdent+";"+dyp.PropIdent+";"+wind.ToString();
							// AddAttribut
							wa.Add(aenin);
						}
					}
					else if(dyp.EingFeldTyp=="ErwObj")
					{
						Dormebex.BeltaNo.ErwObjekte.AllgErwObjekt aeo=(Dormebex.BeltaNo.ErwObjekte.AllgErwObjekt)dyp.GetValue(null);
						string werterg=dyp.CatIdent+";"+dyp.PropIdent;

						for(int ii=0;ii<aeo.AnzahlEintrage();ii++)
						{
							ErwObjekte.ErwObjEintrag eoe=(ErwObjekte.ErwObjEintrag)aeo[ii];
							if(eoe.EintrTyp=="DropMenu")
							{
								int wind=0;
								for(int ind=0;ind<eoe.EOWpdmenu.Length;ind++)
								{
									if(eoe.EOWstring==eoe.EOWpdmenu[ind])
									{
										wind=ind;
										break;
									}
								}
								string aenin=";"+eoe.AttName+"="+wind.ToString();
								werterg=werterg+aenin;
							}
							else if(eoe.EintrTyp=="ListView")
							{
								int wind=0;
								for(int ind=0;ind<eoe.EOWpdmenu.Length;ind++)
								{
									if(eoe.EOWstring==eoe.EOWpdmenu[ind])
									{
										wind=ind;
										break;
									}
								}
								string aenin=";"+eoe.AttName+"="+wind.ToString();
								werterg=werterg+aenin;
							}
							else
							{
								string aenin=";"+eoe.AttName+"="+eoe.EOWstring;
								werterg=werterg+aenin;
							}
						}
						wa.Add(werterg);
					}
					else
					{
						string aenin=dyp.CatIdent+";"+dyp.PropIdent+";"+dyp.GetValue(null).ToString();
						// AddAttribut
						wa.Add(aenin);
					}
				}
			}
			return wa;
		}


		/// <summary>
		/// Applies strings written by GetStringArrayFuerBlob to the matching properties in every
		/// collection; strings with fewer than two ';' are skipped. GetAllProperties(jj) leaves
		/// AktPrGrIndex at the last collection index, so GetProperties afterwards returns that
		/// collection instead of the view.
		/// </summary>
		public virtual void SetStringArrayFuerBlob(ArrayList blobarray)
		{
			for(int jj=0;jj<this.PropCollectionList.Count;jj++)
			{
				PropertyDescriptorCollection dynpro=GetAllProperties(jj);
				for(int ii=0;ii<blobarray.Count;ii++)
				{
					string hsa=(string)blobarray[ii];
					int ind1=hsa.IndexOf(';');
					if(ind1==-1){continue;}
                    string catid = hsa.Substring(0, ind1);
					hsa=hsa.Substring(ind1+1,hsa.Length-ind1-1);
					ind1=hsa.IndexOf(';');
					if(ind1<0){continue;}
					string propid=hsa.Substring(0,ind1);
					hsa=hsa.Substring(ind1+1,hsa.Length-ind1-1);
					// After the two identifiers, the rest is the value: 'C;P;a=2;b=0.5' gives
					// category C, ident P and value 'a=2;b=0.5'.
					string wert=hsa;

					for(int i=0;i<dynpro.Count;i++)
					{
						EigenschaftenBase.DynamicProperty dyp=(EigenschaftenBase.DynamicProperty)dynpro[i];
						if(dyp.CatIdent==catid && dyp.PropIdent==propid)
						{
							if(dyp.EingFeldTyp=="DropMenu")
							{
								// The value here is a 0-based position, unlike the 1-based numbers
								// in the data document.
								int wind=int.Parse(wert);
                                FNameConverter ftd = (FNameConverter)dyp.Converter;
								string wert1=ftd.GetString(wind);
								dyp.SetValue(null,wert1);
							}
							else if(dyp.EingFeldTyp=="ListView")
							{
								int wind=int.Parse(wert);
                                FNameConverter ftd = (FNameConverter)dyp.Converter;
								string wert1=ftd.GetString(wind);
								dyp.SetValue(null,wert1);
							}
							else if(dyp.EingFeldTyp=="JaNein")
							{
								bool wboo=false;
								if(wert.ToString().ToLower()=="true" || wert.ToString()=="1")
								{
									wboo=true;
								}
								dyp.SetValue(null,wboo);
							}
							else if(dyp.EingFeldTyp=="ErwObj")
							{
								// Each 'name=value' pair is applied to the entry with that
								// attribute name; parts without '=' are ignored.
								while(wert.Length>0)
								{
									string einerw=string.Empty;
									ind1=wert.IndexOf(';');
									if(ind1==-1)
									{
										einerw=wert;
										wert=string.Empty;
									}
									else
									{
										einerw=wert.Substring(0,ind1);
										wert=wert.Substring(ind1+1,wert.Length-ind1-1);
									}
									int ind11=einerw.IndexOf('=');
									if(ind11!=-1)
									{
										string ind1aa=einerw.Substring(0,ind11);
										string ind1bb=einerw.Substring(ind11+1,einerw.Length-ind11-1);

										ErwObjekte.AllgErwObjekt aeo=(ErwObjekte.AllgErwObjekt)dyp.GetValue(null);
										for(int kk=0;kk<aeo.AnzahlEintrage();kk++)
										{
											ErwObjekte.ErwObjEintrag eoe=(ErwObjekte.ErwObjEintrag)aeo[kk];
				
											if(eoe.AttName==ind1aa)
											{
												if(eoe.EintrTyp=="DropMenu")
												{
													short x1aa=short.Parse(ind1bb);
													// A stored position outside the list falls back to
													// 0.
													if(x1aa<0 || x1aa>=eoe.EOWpdmenu.Length){x1aa=0;}
													eoe.EOWint=x1aa;
													eoe.EOWstring=eoe.EOWpdmenu[x1aa];
													break;
												}
												else if(eoe.EintrTyp=="ListView")
												{
													short x1aa=short.Parse(ind1bb);
													if(x1aa<0 || x1aa>=eoe.EOWpdmenu.Length){x1aa=0;}
													eoe.EOWint=x1aa;
													eoe.EOWstring=eoe.EOWpdmenu[x1aa];
													break;
												}
												else if(eoe.EintrTyp=="JaNein")
												{
													eoe.EOWstring=ind1bb;
													eoe.EOWjanein=false;
													string hSdVaue=ind1bb.Trim(' ');
													if(hSdVaue.ToLower()=="true" || hSdVaue=="1")
													{
														eoe.EOWjanein=true;
													}
													break;
												}
												else if(eoe.EintrTyp=="double")
												{
													eoe.EOWstring=ind1bb;
													eoe.EOWdouble=Dormebex.NBase.NKonverter.NBaseKonverter.DoubleStringToDouble(ind1bb);
													break;
												}
												else if(eoe.EintrTyp=="double_a")
												{
													eoe.EOWstring=ind1bb;
													eoe.EOWdouble=Dormebex.NBase.NKonverter.NBaseKonverter.DoubleStringToDouble(ind1bb);
													break;
												}
												else if(eoe.EintrTyp=="int")
												{
													eoe.EOWstring=ind1bb;
													eoe.EOWint=short.Parse(ind1bb);
													break;
												}
												else if(eoe.EintrTyp=="string")
												{
													eoe.EOWstring=ind1bb;
													break;
												}
											}
										}
									}
								}
							}
							else if(dyp.EingFeldTyp=="double" || dyp.EingFeldTyp=="double_a")
							{
								double wboo=0;
								if(wert!="")
								{
									wboo=Dormebex.NBase.NKonverter.NBaseKonverter.DoubleStringToDouble(wert);
								}
								dyp.SetValue(null,wboo);
							}
							else if(dyp.EingFeldTyp=="int")
							{
								int wboo=int.Parse(wert);
								dyp.SetValue(null,wboo);
							}
							else if(dyp.EingFeldTyp=="string")
							{
								dyp.SetValue(null,wert);
							}
						}
					}
				}
			}
		}

		
		#endregion Abstrakte Methoden

		
		#region Getter

		// ------------Implemented methods -----------------------        
		public override string GetClassName()
		{
			return TypeDescriptor.GetClassName(this,true);
		}

		public override AttributeCollection GetAttributes()
		{
			return TypeDescriptor.GetAttributes(this,true);
		}

		public override string GetComponentName()
		{
			return TypeDescriptor.GetComponentName(this,true);
		}

		public override System.ComponentModel.TypeConverter GetConverter()
		{
			return TypeDescriptor.GetConverter(this, true);
		}

		public override EventDescriptor GetDefaultEvent()
		{
			return TypeDescriptor.GetDefaultEvent(this, true);
		}

		public override PropertyDescriptor GetDefaultProperty()
		{
			// Returns the first property of the current collection or view, or null when it is
			// empty.
			PropertyDescriptorCollection pdc=GetAllProperties();
			if(pdc.Count>0)
			{
				return pdc[0];
			}
			return null;
		}

		public override object GetEditor(Type editorBaseType)
		{ 
			return TypeDescriptor.GetEditor(this, editorBaseType, true);
		}

		public override EventDescriptorCollection GetEvents(Attribute[] attributes)
		{
			return TypeDescriptor.GetEvents(this, attributes, true);
		}

		public override EventDescriptorCollection GetEvents()
		{      
			return TypeDescriptor.GetEvents(this, true);
		}

		public override PropertyDescriptorCollection GetProperties(Attribute[] attributes)
		{
			// The attribute filter is not applied; the current collection or view is returned as
			// it is.
			return this.GetAllProperties();
		}

		public override PropertyDescriptorCollection GetProperties()
		{
			return this.GetAllProperties();
		}

		public override object GetPropertyOwner(PropertyDescriptor pd)
		{
			return this;
		}

		public PropertyDescriptorCollection GetAllProperties()
		{
			// A negative index, or one above the count, selects the view; otherwise the collection
			// at that index is returned.
			if(this.AktPrGrIndex<0 || this.AktPrGrIndex>this.PropCollectionList.Count)
			{
				return this.propertyCollectionAkt;
			}
			return (PropertyDescriptorCollection)PropCollectionList[this.AktPrGrIndex];
		}

		public PropertyDescriptorCollection GetAllPropertiesBase()
		{
			return (PropertyDescriptorCollection)PropCollectionList[0];
		}
		public PropertyDescriptorCollection GetAllProperties(int pcindex)
		{
			// Changes AktPrGrIndex permanently. Callers that need the previous selection must
			// restore it, as SchnelleingabeAktualisieren does.
			this.AktPrGrIndex=pcindex;
			return this.GetAllProperties();
		}

		public PropertyDescriptorCollection GetPropertiesAkt()
		{
			return GetAllPropertiesAkt();
		}
		private PropertyDescriptorCollection GetAllPropertiesAkt()
		{
			return propertyCollectionAkt;
		}

		#endregion Getter
		
		#region Klasse DynamicProperty
		/// <summary>
		/// Property descriptor that holds its value itself; GetValue and SetValue ignore the
		/// component. ConvTAktuell and PropVAktuell are transient slots: callers fill them, call a
		/// copy constructor that reads them, and then clear them.
		/// </summary>
		public class DynamicProperty:DynamicPropertyDescriptor
		{
			private string propName;
			
			private object propValue;
			/// <summary>
			/// Factor applied when values are loaded; saving divides by it again.
			/// </summary>
			private double multip;

			private string propDescription;
			private string propCategory;

			private Type propType;

			private bool isReadOnly;
			private bool isExpandable;

			private TypeConverter convType;
			
			/// <summary>
			/// Group number. AktualisierenPG shows a property only when it equals the requested
			/// group, and quick-input copies use 1.
			/// </summary>
			private int aktiveEing;
			private string propIdent;
			/// <summary>
			/// For quick-input copies of expandable-object entries, the ident of the owning
			/// property; empty otherwise.
			/// </summary>
			private string eopropIdent;
			private string catIdent;
			private string ddNameIdent;
			private int okcanIdent;
			private int aktkartIdent;
			private string parInTV;
			private string hgBezeichnung;
			/// <summary>
			/// 0 means not in quick input, 1 marks an original flagged for quick input, and 2 marks
			/// a quick-input copy. Code throughout tests &lt;=1 for originals and &gt;=2 for
			/// copies.
			/// </summary>
			private int schnelleing;
			/// <summary>
			/// A non-zero value includes the property in GetStringArrayFuerBlob.
			/// </summary>
			private int savewerttonoi;
			/// <summary>
			/// Input type text such as DropMenu, ListView, JaNein, double, double_a, int, string or
			/// ErwObj. It selects the conversion used when values are read or written by ident.
			/// </summary>
			private string eingfeldtyp;

			private TypeConverter convTAktuell;
			private object propVAktuell;
			private UITypeEditor editorType;
			
			
			#region constructors
			/// <summary>
			/// Stores every setting as given. EOpropIdent starts empty and the transient slots
			/// start as null.
			/// </summary>
			public DynamicProperty(string pName,object pValue,string pDesc,string pCat,string IDCat,string IDddName,
				int okcan,int aktkart,string parNameInTV,
				Type pType,TypeConverter cType,bool readOnly, bool expandable,
				int eTyp,string ident,string hilfsg,UITypeEditor eType, double mltip,int scheing,int savetonoi,
				string ptdef,DynamicTypeDescriptor dtd):base(dtd,pName,new System.Attribute[] {})
			{
				propName=pName;
				propValue=pValue;
				multip=mltip;
				propDescription=pDesc;
				propCategory=pCat;
				catIdent=IDCat;
				ddNameIdent=IDddName;
				okcanIdent=okcan;
				aktkartIdent=aktkart;
				parInTV=parNameInTV;
				propType=pType;
				convType=cType;
				isReadOnly=readOnly;
				isExpandable=expandable;
				aktiveEing=eTyp;
				this.propIdent=ident;
				eopropIdent=string.Empty;
				convTAktuell=null;
				propVAktuell=null;
				this.hgBezeichnung=hilfsg;
				this.editorType=eType;
				this.schnelleing=scheing;
				this.savewerttonoi=savetonoi;
				this.eingfeldtyp=ptdef;
			}


			/// <summary>
			/// Same as the full constructor, with OkCanIdent and AktKartIdent set to 0.
			/// </summary>
			public DynamicProperty(string pName,object pValue,string pDesc,string pCat,string IDCat,string IDddName,
				string parNameInTV,
				Type pType,TypeConverter cType,bool readOnly, bool expandable,
				int eTyp, string ident,string hilfsg,UITypeEditor eType, double mltip,int scheing,int savetonoi, string ptdef,
				DynamicTypeDescriptor dtd):this(pName,pValue,pDesc,pCat,IDCat,IDddName,0,0,
				parNameInTV,pType,cType,readOnly,expandable,eTyp,ident,hilfsg,eType,mltip,scheing,
				savetonoi,ptdef,dtd)
			{
			}

	
			/// <summary>
			/// Copies another property, including its current value, converter, transient slots and
			/// EOpropIdent. A value of reference type is shared, not duplicated.
			/// </summary>
			public DynamicProperty(EigenschaftenBase.DynamicProperty dp,DynamicTypeDescriptor dtd):base(dtd,dp.PropName,new System.Attribute[] {})
			{
				propName=dp.PropName;
				propValue=dp.GetValue(null);
				multip=dp.Multip;
				propDescription=dp.Description;
				propCategory=dp.PropCategory;
				catIdent=dp.CatIdent;
				ddNameIdent=dp.DDNameIdent;
				okcanIdent=dp.OkCanIdent;
				aktkartIdent=dp.AktKartIdent;
				parInTV=dp.ParInTV;
				propType=dp.PropertyType;
				convType=dp.Converter;
				isReadOnly=dp.IsReadOnly;
				isExpandable=dp.IsExpandable;
				aktiveEing=dp.AktiveEing;
				propIdent=dp.PropIdent;
				eopropIdent=dp.EOpropIdent;
				convTAktuell=dp.ConvTAktuell;
				propVAktuell=dp.PropVAktuell;
				this.hgBezeichnung=dp.HGBezeichnung;
				this.editorType=(UITypeEditor)dp.GetEditor(null);
				this.schnelleing=dp.SchnellEing;
				this.savewerttonoi=dp.SaveWertToNOI;
				this.eingfeldtyp=dp.EingFeldTyp;
			}

			/// <summary>
			/// Builds a quick-input copy. Value and converter come from dp's PropVAktuell and
			/// ConvTAktuell, with a new category, tree-view parent, SchnellEing and group;
			/// EOpropIdent is empty.
			/// </summary>
			public DynamicProperty(EigenschaftenBase.DynamicProperty dp,string parNameInTV,string pCat,int scheing,int eTyp,DynamicTypeDescriptor dtd):base(dtd,dp.PropName,new System.Attribute[] {})
			{
				propName=dp.PropName;
				propValue=dp.PropVAktuell;
				multip=dp.Multip;
				propDescription=dp.Description;
				propCategory=pCat;
				catIdent=dp.CatIdent;
				ddNameIdent=dp.DDNameIdent;
				okcanIdent=dp.OkCanIdent;
				aktkartIdent=dp.AktKartIdent;
				parInTV=parNameInTV;
				propType=dp.PropertyType;
				convType=dp.ConvTAktuell;
				isReadOnly=dp.IsReadOnly;
				isExpandable=dp.IsExpandable;
				aktiveEing=eTyp;
				propIdent=dp.PropIdent;
				eopropIdent=string.Empty;
				convTAktuell=null;
				propVAktuell=null;
				this.hgBezeichnung=dp.HGBezeichnung;
				this.editorType=(UITypeEditor)dp.GetEditor(null);
				this.schnelleing=scheing;
				this.savewerttonoi=dp.SaveWertToNOI;
				this.eingfeldtyp=dp.EingFeldTyp;
			}

			/// <summary>
			/// Builds a view wrapper from dp's PropVAktuell and ConvTAktuell. It keeps dp's
			/// category, group and EOpropIdent and overrides only the read-only flag.
			/// </summary>
			public DynamicProperty(EigenschaftenBase.DynamicProperty dp,bool readOnly,DynamicTypeDescriptor dtd):base(dtd,dp.PropName,new System.Attribute[] {})
			{
				propName=dp.PropName;
				propValue=dp.PropVAktuell;
				multip=dp.Multip;
				propDescription=dp.Description;
				propCategory=dp.PropCategory;
				catIdent=dp.CatIdent;
				ddNameIdent=dp.DDNameIdent;
				okcanIdent=dp.OkCanIdent;
				aktkartIdent=dp.AktKartIdent;
				parInTV=dp.ParInTV;
				propType=dp.PropertyType;
				convType=dp.ConvTAktuell;
				isReadOnly=readOnly;
				isExpandable=dp.IsExpandable;
				aktiveEing=dp.AktiveEing;
				propIdent=dp.PropIdent;
				eopropIdent=dp.EOpropIdent;
				convTAktuell=null;
				propVAktuell=null;
				this.hgBezeichnung=dp.HGBezeichnung;
				this.editorType=(UITypeEditor)dp.GetEditor(null);
				this.schnelleing=dp.SchnellEing;
				this.savewerttonoi=dp.SaveWertToNOI;
				this.eingfeldtyp=dp.EingFeldTyp;
			}
			#endregion constructors


			public string HGBezeichnung
			{
				set{this.hgBezeichnung=value;}
				get{return this.hgBezeichnung;}
			}
			public TypeConverter ConvTAktuell
			{
				set{this.convTAktuell=value;}
				get{return this.convTAktuell;}
			}
			public object PropVAktuell
			{
				set{this.propVAktuell=value;}
				get{return this.propVAktuell;}
			}
			public string PropIdent{set{propIdent=value;}get{return propIdent;}}
			public string EOpropIdent{set{eopropIdent=value;}get{return eopropIdent;}}
			public string CatIdent{set{catIdent=value;}get{return catIdent;}}
			public string DDNameIdent{set{ddNameIdent=value;}get{return ddNameIdent;}}
			public int OkCanIdent{set{okcanIdent=value;}get{return okcanIdent;}}
			public int AktKartIdent{set{aktkartIdent=value;}get{return aktkartIdent;}}
			public string ParInTV{set{parInTV=value;}get{return parInTV;}}
			public int AktiveEing{set{aktiveEing=value;}get{return aktiveEing;}}
			public bool IsExpandable{set{isExpandable=value;}get{return isExpandable;}}
			/// <summary>
			/// Sets the read-only flag directly, since the IsReadOnly property has no setter.
			/// </summary>
			public void IstReadOnly(bool b){isReadOnly=b;}


			// Getter
			public string PropName
			{get {return propName; }}
			
			public string PropCategory
			{get{return propCategory;}}


			/// <summary>
			/// Returns no component type, because the descriptor works on the values it holds
			/// itself.
			/// </summary>
			public override Type ComponentType{get{return null;}}
			public override string Category{get{return propCategory;}}
			public override bool IsReadOnly{get{return isReadOnly;}}
			public override TypeConverter Converter{get{return convType;}}
			public override object GetEditor(Type editorBaseType){return editorType;}
			public override Type PropertyType{get{return propType;}}
			public override bool CanResetValue(object component){return true;}
			public override object GetValue(object component){return propValue;}
			public override void SetValue(object component,object value){propValue=value;}
			/// <summary>
			/// Sets the value from a plain number. double_a multiplies it by Converter_Dimension's
			/// DimFactor, double stores it as it is, and other types are left unchanged. Returns 0.
			/// </summary>
			public int InitDouble(double dw)
			{
				if(this.eingfeldtyp=="double_a") 
				{
					Converter_Dimension dimm=new Converter_Dimension();
					this.propValue=dw*dimm.DimFactor;
				}
				else if(this.eingfeldtyp=="double")
				{
					this.propValue=dw;
				}
				return 0;
			}
			/// <summary>
			/// Resetting sets the value to null, and ShouldSerializeValue reports false for every
			/// value.
			/// </summary>
			public override void ResetValue(object component){propValue=null;}
			public override bool ShouldSerializeValue(object component){return false;}
			
			public double Multip{get {return multip; }}
			public int SchnellEing{set {schnelleing=value;}get {return schnelleing; }}
			
			public int SaveWertToNOI{set {savewerttonoi=value;}get {return savewerttonoi; }}

			public string EingFeldTyp{set {eingfeldtyp=value;}get {return eingfeldtyp; }}
			public override string Description{get{return propDescription;}}


			#region converter
			//----------------
			public void SetConverter(TypeConverter conv)
			{
				convType=conv;
			}
			#endregion converter
		}
		#endregion Klasse EigenschaftMasterDynamicProperty
	}
}
