/*
 * Models a named quick-entry group: a name plus an ordered list of SEGEintrag entries, each
 * identified by a category id, a property id and a further property id. Entries are appended one
 * at a time, cleared all together, read by position through the indexer, or looked up by matching
 * all three ids. The copy constructor clones every entry, so edits to the copy do not reach the
 * source group.
 */
using System;
using System.Collections;

//****************************************************************************************

//=================================================
// Definition der Schnelleingabe-Eintraege
//=================================================

namespace Dormebex.Defin_GUI_Variable{

    // Implementation

    //==============================================================
    // model class: SchnellEingabeGruppe
    //==============================================================
    // Gruppe der Schnelleingabe-Eintraege
    //
	public class SchnellEingabeGruppe
	{
        //================
        // internal
        //================
        private string    segName; 
        /// <summary>
        /// Holds SEGEintrag objects; the copy constructor and both search methods cast every item
        /// to that type.
        /// </summary>
        private ArrayList seeList;

        //======================
        // public
        //======================

        public SchnellEingabeGruppe(string name)
		{
            //Creation
            segName = name;
			seeList = new ArrayList();
		}

        public SchnellEingabeGruppe(SchnellEingabeGruppe seg)
		{
            //Creation
            segName = seg.SEGName;
			seeList = new ArrayList();
            for (int i=0; i<seg.AnzahlSEGEintrage(); i++)
            {
              SEGEintrag seegx = (SEGEintrag)seg[i];
              SEGEintrag seegcx = new SEGEintrag(seegx);
              seeList.Add(seegcx);
            }
		}

        //==============================================================
        // property methods
        //==============================================================
        public string SEGName 
        { 
          get { return(segName); } 
          set { segName = value; }
        }
        public object this[int ind] 
        {  
          get { return(seeList[ind]); }  
          set { seeList[ind] = value ; }  
        } 

        //==============================================================
        // service methods
        //==============================================================

       
        //====================================
        // einzelnen SchnellEingabeEintrag
        //==

        public void NeuSEGEintrag(SEGEintrag seg)
        {
            seeList.Add(seg);
        }

        public void LoeschenSEGEintrag()
        {
            // Empties the entry list but keeps the group name.
            seeList.Clear();
        }

        public int AnzahlSEGEintrage()
        {
            return(seeList.Count);
        }

        public SEGEintrag MenuSuchenEintragNachID(string ci, 
                                                  string pi, 
                                                  string eopi)
        {
            // A linear scan that returns the first entry whose three ids all equal the arguments,
            // or null if none does. Later duplicates are never returned.
            for (int i=0; i<seeList.Count; i++)
            {
              if((((SEGEintrag)seeList[i]).SEcatID == ci) &&
                 (((SEGEintrag)seeList[i]).SEpropID == pi) &&
                 (((SEGEintrag)seeList[i]).SEeopropID == eopi))
                return ((SEGEintrag)seeList[i]);
            }
            return null;
        }

        public int MenuSuchenEintragNachIndex(string ci, string pi, string eopi)
        {
            // Uses the same three-id test but returns the position, or -1. A caller has to check
            // for -1 before passing the result to the indexer.
            for (int i=0; i<seeList.Count; i++)
            {
              if((((SEGEintrag)seeList[i]).SEcatID == ci) &&
                 (((SEGEintrag)seeList[i]).SEpropID == pi) &&
                 (((SEGEintrag)seeList[i]).SEeopropID == eopi))
                return (i);
            }
            return -1;
        }
    }


}
