/*
 * Holds one data value as a string, its line number, XML attribute names and values, and an
 * ordered list of parameter names. The XML constructor builds the parameter list by splitting a
 * semicolon-separated string. The other two constructors copy from another instance or from
 * arrays. GleicheDatenwert checks a semicolon-separated name list against the stored names in
 * order.
 */
using System;

namespace Dormebex.BeltaNo.Daten
{
	public class EinzelneDatenDefinitionBG
	{
		private string varWert;  //Wert (als String)
		private string[] parNameList; //Liste mit Parameternamen
		/// <summary>
		/// Entries at the same index in attribName and attribWert belong together as one name-value
		/// pair.
		/// </summary>
		private string[] attribName; //Liste mit allen zum Wert gehörenden Attributen
		private string[] attribWert; //Liste mit allen zum Wert gehörenden Attributen

		private int lfnr;//Zeilennummer

		public EinzelneDatenDefinitionBG(string vw,string klist,int lnr, System.Xml.XmlAttributeCollection attribute, string fstr)
		{
			varWert=vw;
			lfnr=lnr;

			attribName=new string[attribute.Count];
			attribWert=new string[attribute.Count];
			if(attribute.Count>0)
			{
				for(int i=0;i<attribute.Count;i++)
				{
					attribName[i]=attribute[i].Name;
					attribWert[i]=attribute[i].Value.ToString();
				}
			}
			//Parameterliste erstellen:
			int c=0;
			// Counting ';' sizes the array, so every name has to end with a ';'.
			for(int i=0;i<klist.Length;i++)
			{
				if(klist[i]==';')
				{
					c++;
				}
			}
			parNameList= new string[c];
			int zzz=0;
			// With "a;b;", c is 2, the two passes store "a" and "b", and the remaining text is
			// empty.
			while(klist.IndexOf(';')!=-1)
			{
				int k=klist.IndexOf(';');
				string zwi=klist.Substring(0,k);
				parNameList[zzz]=zwi;
				klist=klist.Substring(k+1,klist.Length-k-1);
				zzz++;
				if(zzz>c)
				{
					throw new System.ArgumentException(fstr);
				}
			}
			// Here zzz always equals c, so a trailing name without a closing ';' finds no free
			// slot: "a;b" throws an ArgumentException whose message is fstr.
			if (klist.Length>0)
			{
				if(zzz>=c)
				{
					throw new System.ArgumentException(fstr);
				}
				parNameList[zzz]=klist;
			}
		}

		public EinzelneDatenDefinitionBG(EinzelneDatenDefinitionBG altkl)
		{
			varWert=altkl.VarWert;
			lfnr=altkl.Lfnr;

			// The arrays are copied element by element, so the new instance does not share them
			// with altkl.
			attribName=new string[altkl.AnzahlAttribName()];
			attribWert=new string[altkl.AnzahlAttribName()];
			if(altkl.AnzahlAttribName()>0)
			{
				for(int i=0;i<altkl.AnzahlAttribName();i++)
				{
					attribName[i]=altkl.GetAttribName(i);
					attribWert[i]=altkl.GetAttribWert(i);
				}
			}
			parNameList=new string[altkl.AnzahlParName()];
			if(altkl.AnzahlParName()>0)
			{
				for(int i=0;i<altkl.AnzahlParName();i++)
				{
					parNameList[i]=altkl.GetParNameList(i);
				}
			}
		}

		public EinzelneDatenDefinitionBG(int anzattr, string[] attrn, string[] attrw,int anzpar,string[] par,string ew,int lnr)
		{
			varWert=ew;
			lfnr=lnr;

			// attrn and attrw must each hold at least anzattr entries, and par at least anzpar
			// entries.
			attribName=new string[anzattr];
			attribWert=new string[anzattr];
			if(anzattr>0)
			{
				for(int i=0;i<anzattr;i++)
				{
					attribName[i]=attrn[i];
					attribWert[i]=attrw[i];
				}
			}
			parNameList=new string[anzpar];
			if(anzpar>0)
			{
				for(int i=0;i<anzpar;i++)
				{
					parNameList[i]=par[i];
				}
			}
		}

		public string VarWert
		{
			get{return varWert;}
			set{varWert=value;}
		}

		public int Lfnr
		{
			get{return lfnr;}
			set{lfnr=value;}
		}

		public string GetParNameList(int i)
		{
			return parNameList[i];
		}

		public void SetParNameList(int i,string str)
		{
			parNameList[i]=str;
		}

		/// <summary>
		/// Returns the internal array itself, so writes through it change this object.
		/// </summary>
		public string[] ParamArray()
		{
			return parNameList;
		}

		public int AnzahlParName()
		{
			return parNameList.Length;
		}

		public string GetAttribName(int i)
		{
			return attribName[i];
		}

		public void SetAttribName(int i,string str)
		{
			attribName[i]=str;
		}

		public int AnzahlAttribName()
		{
			return attribName.Length;
		}

		public string GetAttribWert(int i)
		{
			return attribWert[i];
		}

		public void SetAttribWert(int i,string str)
		{
			attribWert[i]=str;
		}

		public int AnzahlAttribWert()
		{
			return attribWert.Length;
		}

		public bool GleicheDatenwert(string klist)
		{
			// An empty klist makes this Substring call throw an ArgumentOutOfRangeException.
			string s=klist.Substring(klist.Length-1,1);
			if(s!=";")
			{
				klist+=";";
			}
			int c=0;
			// Names are compared in order; a differing name, or more names than are stored,
			// returns false.
			while(klist.IndexOf(';')!=-1)
			{
				int k=klist.IndexOf(';');
				string zwi=klist.Substring(0,k);
				if (c>=this.parNameList.Length)
				{
					return false;
				}
				if (this.parNameList[c]!=zwi)
				{
					return false;
				}
				klist=klist.Substring(k+1,klist.Length-k-1);
				c++;
			}
			// c cannot exceed the length at this point, so any prefix of the stored names matches:
			// with a,b stored, "a" and "a;b" return true, while "a;b;c" returns false.
			if(c<=this.parNameList.Length)
			{
				return true;
			}
			else
			{
				return false;
			}
		}
	}
}
