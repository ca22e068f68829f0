//****************************************************************************************

//=================================================
// Definition der Schnelleingabe-Eintraege
//=================================================

namespace Dormebex.Defin_GUI_Variable{
    //==============================================================
    // model class: SEGEintrag
    //==============================================================
	public class SEGEintrag
	{
		//================
		// internal
		//================
        private string secatID; 
        /// <summary>
        /// Together with secatID and seeopropID, this makes up an entry's identity.
        /// SchnellEingabeGruppe finds an entry only when all three strings match exactly.
        /// </summary>
        private string sepropID; 
        private string seeopropID; 

        //======================
        // public
        //======================
        public SEGEintrag()
		{
            //Creation
            secatID   = string.Empty;
            // All three start empty, so a default entry matches a search only when all three ids
            // given are empty strings.
            sepropID  = string.Empty;
            seeopropID = string.Empty;
		}
        /// <summary>
        /// Stores the three ids exactly as they are passed.
        /// </summary>
        public SEGEintrag(string ci, string pi, string eopi)
		{
            //Creation
            secatID   = ci;
            sepropID  = pi;
            seeopropID = eopi;
		}

        /// <summary>
        /// SchnellEingabeGruppe's copy constructor uses this. Strings are immutable, so sharing the
        /// references still gives an independent entry.
        /// </summary>
        public SEGEintrag(SEGEintrag seg)
		{
            //Creation
            secatID  = seg.SEcatID;
            sepropID = seg.SEpropID;
            seeopropID = seg.SEeopropID;
		}

        //======================================================
        // properties
        //======================================================
        public string SEcatID 
        {   get { return secatID; } 
            set { secatID = value; }
        }
        public string SEpropID 
        { get { return sepropID; } 
          set { sepropID = value; }
        }
        public string SEeopropID 
        {   get { return seeopropID; } 
            set { seeopropID = value; }
        }
   } 
}
