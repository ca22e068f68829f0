/*
 * Three levels of containers hold menu data: ErwObjMenuList keeps ErwObjMenu objects, each
 * ErwObjMenu keeps ErwObjEintrag entries, and each entry carries display and limit settings plus
 * its current value in several typed slots. Items are added at the end and reached by position
 * through the indexers, or found by linear scans that compare names or IDs with string ==. Each
 * scan returns the first match, or -1 or null when nothing matches. InitDouble sets an entry's
 * numeric value and keeps its string form in step, scaling the value first when the entry type is
 * "double_a".
 */
using System;
using System.Windows.Forms;
using System.Collections;

using Dormebex.BeltaNo.ListViewMenu;

namespace Dormebex.BeltaNo.ErwObjekte
{
    public class ErwObjMenuList
    {

        /// <summary>
        /// The ArrayList is untyped, but every element must be an ErwObjMenu. SuchenEOIndex casts
        /// each element it visits, so any other object stored through the int indexer makes the
        /// search throw InvalidCastException.
        /// </summary>
        ArrayList eomenulist;

        public ErwObjMenuList ()
        {
            eomenulist = new ArrayList();
        }

        /// <summary>
        /// Names are not checked for duplicates. If two menus share a name, lookups by name reach
        /// only the earlier one.
        /// </summary>
        public void NeueErwObjMenu(ErwObjMenu ddm)
        {
            eomenulist.Add(ddm);
        }

        public int AnzahlEOM()
        {
            return eomenulist.Count;
        }

        /// <summary>
        /// Linear scan in insertion order using ordinal, case-sensitive string ==. For menus "A",
        /// "B", "A", searching "A" returns 0. An empty list or an unknown name returns -1.
        /// </summary>
        public int SuchenEOIndex(string name)
        {
            ErwObjMenu ddm;

            for (int i=0;i<eomenulist.Count;i++)
            {
                ddm = (ErwObjMenu)eomenulist[i];     
                if (ddm.EOName == name)
                    return i;
            }

            return -1;

        } 

        /// <summary>
        /// Plain positional access, so an index outside 0..Count-1 throws
        /// ArgumentOutOfRangeException from the ArrayList. Callers must cast the returned object.
        /// </summary>
        public object this [int ind] 
        {
            get 
            {
			    return eomenulist[ind];      
            }
            set 
            {
			    eomenulist[ind]=value;  
            }
		

        }

        /// <summary>
        /// The getter turns an unknown name into null instead of an exception.
        /// </summary>
        public object this [string eoname] 
        {
            get 
            {
                int ind = this.SuchenEOIndex(eoname);
                if(ind>=0)
			        return this[ind];      
                else
                    return null;
            }
            set 
            {
			    // An unknown name makes SuchenEOIndex return -1, which the int indexer rejects
			    // with ArgumentOutOfRangeException. The setter can therefore only replace an
			    // existing menu, never add one.
			    this[this.SuchenEOIndex(eoname)]=value;  
            }
		

        }

    }



    public class ErwObjMenu
    {
        string eoName;
        ArrayList eoList;

        public ErwObjMenu(string name)
        {
            eoName = name;
            // Entries start empty and are appended by NeuEOEintrag in call order. That order
            // decides which entry the Suchen methods find first.
            eoList = new ArrayList();
        }

        public string EOName
        {
            get{return eoName;}
            set{eoName = value;}
        }

        /// <summary>
        /// Returns object, so callers cast to ErwObjEintrag. An out-of-range index throws from the
        /// ArrayList.
        /// </summary>
        public object this [int ind] 
        {
            get 
            {
			    return eoList[ind];      
            }
            set 
            {
			    eoList[ind]=value;  
            }
		

        }

        public void NeuEOEintrag(ErwObjEintrag eoe)
        {
            eoList.Add(eoe);
        }

        public int AnzahlEOEintrage()
        {
            return eoList.Count;
        }
                
        /// <summary>
        /// First entry in list order whose EintrName equals the argument exactly; null when none
        /// matches or the menu is empty.
        /// </summary>
        public ErwObjEintrag MenuSuchenEintragNachName(string name)
        {
            for(int i=0; i<eoList.Count;i++)
            {
                if(((ErwObjEintrag)eoList[i]).EintrName == name)
                    return ((ErwObjEintrag)eoList[i]);
            }
            return null;
        }

        /// <summary>
        /// Same scan as the name search, but the argument is compared with EintrID.
        /// </summary>
        public ErwObjEintrag MenuSuchenEintragNachID(string name)
        {
            for(int i=0; i<eoList.Count;i++)
            {
                if(((ErwObjEintrag)eoList[i]).EintrID == name)
                    return ((ErwObjEintrag)eoList[i]);
            }
            return null;
        }


    }


    public class ErwObjEintrag
    {
        string eintrID;
        string eintrName;      
        bool visib;  
        bool ronly;  
        int porder;  
        string beschreibung;      
        string dvalue;      
        string eintrtyp;  
        string ddname;   
        string lvname;
        string attname;

        string textbefore;
        string textbehind;
        bool minwertaktiv;
        double minwert;
        bool maxwertaktiv;
        double maxwert;
        double multip;
        int umrandz;
        int eoschnelleing;

        string eo_hgBezeichnung;
        string eo_ddNameIdent;


        /// <summary>
        /// The current value lives in these typed slots plus the pick list and list-view menu.
        /// Every constructor except the copy constructor resets them, so a freshly built entry has
        /// value 0, false, "" or null.
        /// </summary>
        double eowdouble; 
        bool eowjanein;
        string eowstring;
        int eowint;
        string[] eowpdmenu;
        
        Dormebex.BeltaNo.ListViewMenu.LViewMenu eolvmenu;

        /// <summary>
        /// Defaults: visible, editable, Porder -1, both limits inactive with bounds 1e-10 and 1e10,
        /// and multiplier 1.0.
        /// </summary>
        public ErwObjEintrag()
        {
            eintrName = String.Empty;
            eintrID = String.Empty;
            visib = true; 
            ronly = false; 
            porder = -1;  
            beschreibung = String.Empty;
            dvalue = String.Empty;
            eintrtyp = String.Empty;
            ddname = String.Empty;
            lvname = String.Empty;
            attname = String.Empty;
            textbefore = String.Empty;
            textbehind = String.Empty;
            minwertaktiv = false;
            maxwertaktiv = false;
            minwert = 1e-10;
            maxwert = 1e10;
            multip = 1.0;
            umrandz = 0;
            eoschnelleing = 0;
            eo_hgBezeichnung = String.Empty;
            eo_ddNameIdent = String.Empty;

            eowdouble = 0;
            eowjanein = false;
            eowstring = String.Empty;
            eowint = 0;
            eowpdmenu = null;
            eolvmenu = null;
        }

	    /// <summary>
	    /// Parameter order differs from field order: the last four arguments are schne, hgbez,
	    /// ddnameident and then umr. Swapping the two int arguments, schne and umr, still compiles.
	    /// </summary>
	    public ErwObjEintrag(string name,string id,bool vis,bool ron,int por,
            string bes,string dv,string et,string ddn,string lvn,string attn, string textbef,string textnach,
            bool minwaktiv, double minw,bool maxwaktiv,double maxw,double mult, int schne, string hgbez, string ddnameident, int umr)
	    {
            eintrName = name;
            eintrID = id;
            visib = vis; 
            ronly = ron; 
            porder = por;
            beschreibung = bes;
            dvalue = dv;
            eintrtyp = et;
            ddname = ddn;
            lvname = lvn;
            attname = attn;

            textbefore = textbef;
            textbehind = textnach;
            minwertaktiv = minwaktiv;
            maxwertaktiv = maxwaktiv;
            minwert = minw;
            maxwert = maxw;
            multip = mult;
            umrandz = umr;
            eoschnelleing = schne;
            eo_hgBezeichnung = hgbez;
            eo_ddNameIdent = ddnameident;
            
            eowdouble = 0;
            eowjanein = false;
            eowstring = String.Empty;
            eowint = 0;
            eowpdmenu = null;
            eolvmenu = null;
	    }


        /// <summary>
        /// The copy shares string references and the same LViewMenu instance, so edits made through
        /// one entry's EOlvmenu are seen by the other. The pick list goes through EinfPDMenu and
        /// gets its own array.
        /// </summary>
        public ErwObjEintrag(ErwObjEintrag eoe)
        {
            eintrName = eoe.EintrName;
            eintrID = eoe.EintrID;
            visib = eoe.Visib; 
            ronly = eoe.Ronly; 
            porder = eoe.Porder;  
            beschreibung = eoe.Beschreibung;
            dvalue = eoe.DValue;
            eintrtyp = eoe.EintrTyp;
            ddname = eoe.DDname;
            lvname = eoe.LVname;
            attname = eoe.AttName;

            // Reads the private fields of the source directly, which C# allows within the same
            // class.
            textbefore = eoe.textbefore;
            textbehind = eoe.textbehind;
            minwertaktiv = eoe.MinWertAktiv;
            maxwertaktiv = eoe.MaxWertAktiv;
            minwert = eoe.MinWert;
            maxwert = eoe.MaxWert;
            multip = eoe.Multip;
            umrandz = eoe.UmrandZahl;
            eoschnelleing = eoe.EOSchnelleing;
            eo_hgBezeichnung = eoe.EO_hgBezeichnung;
            eo_ddNameIdent = eoe.EO_ddNameIdent;

            eowdouble = eoe.EOWdouble;
            eowjanein = eoe.EOWjanein; 
            eowstring = eoe.EOWstring; 
            eowint = eoe.EOWint;
            this.EinfPDMenu(eoe.EOWpdmenu);
            eolvmenu = eoe.EOlvmenu;
        }

        public string EintrName
        {
            get{return eintrName;}
            set{eintrName=value;}
        }

        public string EintrID
        {
            get{return eintrID;}
            set{eintrID=value;}
        }

        public bool Visib
        {
            get{return visib;}
            set{visib=value;}
        }

        public bool Ronly
        {
            get{return ronly;}
            set{ronly=value;}
        }

        public int Porder
        {
            get{return porder;}
            set{porder=value;}
        }

        public string Beschreibung
        {
            get{return beschreibung;}
            set{beschreibung=value;}
        }

        public string DValue
        {
            get{return dvalue;}
            set{dvalue=value;}
        }

        public string EintrTyp
        {
            get{return eintrtyp;}
            set{eintrtyp=value;}
        }

        public string DDname
        {
            get{return ddname;}
            set{ddname=value;}
        }

        public string LVname
        {
            get{return lvname;}
            set{lvname=value;}
        }

        public string AttName
        {
            get{return attname;}
            set{attname=value;}
        }

        public string TextBefore
        {
            get{return textbefore;}
            set{textbefore=value;}
        }

        public string TextBehind
        {
            get{return textbehind;}
            set{textbehind=value;}
        }

        public bool MinWertAktiv
        {
            get{return minwertaktiv;}
            set{minwertaktiv=value;}
        }

        public double MinWert
        {
            get{return minwert;}
            set{minwert=value;}
        }

        public bool MaxWertAktiv
        {
            get{return maxwertaktiv;}
            set{maxwertaktiv=value;}
        }

        public double MaxWert
        {
            get{return maxwert;}
            set{maxwert=value;}
        }

        public double Multip
        {
            get{return multip;}
            set{multip=value;}
        }

        public int UmrandZahl
        {
            get{return umrandz;}
            set{umrandz=value;}
        }

        public int EOSchnelleing
        {
            get{return eoschnelleing;}
            set{eoschnelleing=value;}
        }

        public string EO_hgBezeichnung
        {
            get{return eo_hgBezeichnung;}
            set{eo_hgBezeichnung=value;}
        }

        public string EO_ddNameIdent
        {
            get{return eo_ddNameIdent;}
            set{eo_ddNameIdent=value;}
        }

        public double EOWdouble
        {
            get{return eowdouble;}
            set{eowdouble = value;}
        }

        public bool EOWjanein
        {
            get{return eowjanein;}
            set{eowjanein = value;}
        }

        public string EOWstring
        {
            get{return eowstring;}
            set{eowstring = value;}
        }

        public int EOWint
        {
            get{return eowint;}
            set{eowint = value;}
        }

        public string[] EOWpdmenu
        {
            get{return eowpdmenu;}
            set{eowpdmenu = value;}
        }


        /// <summary>
        /// Copies element by element into a new array, so later writes to the caller's array do not
        /// reach this entry. A null argument clears the list. The EOWpdmenu setter, by contrast,
        /// stores the caller's array itself.
        /// </summary>
        public void EinfPDMenu(string [] str)
        {
            if (str!= null)
            {
                eowpdmenu = new string[str.Length];
                for (int i=0;i<str.Length;i++) 
                {
                    eowpdmenu[i]=str[i];
                }

            }
            else
               eowpdmenu = null;

        }


		public int InitDouble (double dw)
        {

            // Only the exact, case-sensitive type "double_a" is scaled. Every other type,
            // including an empty type, stores dw unchanged.
            if(eintrtyp == "double_a")
            {
                // A new converter is created on each call, and the value is multiplied by its
                // DimFactor.
                Dormebex.TypeConverters.Converter_Dimension dconv = new Dormebex.TypeConverters.Converter_Dimension();
                eowdouble=dw*dconv.DimFactor;
            }

            else
                            eowdouble = dw;

            // ToString() uses the current culture, so 2.5 can come out as "2,5". The Replace turns
            // that into "2.5". The default format has no group separators, so any comma here is
            // the decimal separator.
            eowstring=eowdouble.ToString();
            eowstring = eowstring.Replace(',', '.');

            // The result is always 0.
            return 0;
        }


        /// <summary>
        /// eowpdmenu must be non-null. It is null after the non-copy constructors and after
        /// EinfPDMenu(null), and then reading Length throws NullReferenceException. The method
        /// returns the first matching index, or -1.
        /// </summary>
        public int SuchenPDIndex(string name)
        {

            for (int i=0;i<eowpdmenu.Length;i++)
            {
                if (eowpdmenu[i] == name)
                    return i;
            }

            return -1;

        } 


        public LViewMenu EOlvmenu
        {
            get{return eolvmenu;}
            set{eolvmenu = value;}
        }

    }
}
