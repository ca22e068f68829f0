/*
 * Keeps the ordered list of quick-entry groups and finds them by name. A group is either appended
 * or inserted at a given position. It can be read by index or by name, and the name indexer
 * resolves the position through SuchenSEGIndex and returns null for an unknown name.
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
    // model class: LokalSchnellEingabeList
    //==============================================================
    // Liste der SchnellEingabeGruppe
    //
	public class LokalSchnellEingabeList
	{
        //================
        // internal
        //================
        private ArrayList segruppelist;

        //======================
        // public
        //======================

        public LokalSchnellEingabeList()
		{
            //Creation
			segruppelist = new ArrayList();
		}


        public void NeueSchEingGruppe(SchnellEingabeGruppe seg, int lfnr)
        {
           // A negative lfnr appends. Otherwise ArrayList.Insert moves the entry at lfnr, and
           // every entry after it, up by one. Example: with groups [A, B], inserting C at 1 gives
           // [A, C, B]. An lfnr greater than the count throws ArgumentOutOfRangeException.
           if (lfnr < 0)
               segruppelist.Add(seg); //am Ende
           else
               segruppelist.Insert(lfnr, seg); //an der Position
        }


        public int AnzahlSEG()
        {
            return (segruppelist.Count);
        }


        //==============================================================
        // service methods
        //==============================================================
        // If a SEG is not found return ind = -1.
        //
        public int SuchenSEGIndex(string name)
        { 
            // Names are compared exactly, and if names repeat the first match wins.
            for (int i=0; i<segruppelist.Count; i++)
            {
               SchnellEingabeGruppe eoil = (SchnellEingabeGruppe)segruppelist[i];
               if (eoil.SEGName == name)
                 return (i);
            }
            return (-1);
        } 

        //==============================================================
        // property methods
        //==============================================================
        public object this[int ind] 
        {  
          get { return(segruppelist[ind]); }  
          set { segruppelist[ind] = value ; }  
        }            
        public object this[string segname]
        {  
           get { int in1 = SuchenSEGIndex(segname);
                 if (in1 >= 0)
                    return(this[in1]);
                 else
                    return(null);
           }  
           // The position is looked up first and the group there is replaced, so the name must
           // already be in the list.
           set { this[SuchenSEGIndex(segname)] = value; }  
        }  
    }
}
