/*
 * Wraps a ResourceManager to look up localized strings by ID. The manager is built from the
 * executing assembly or a given assembly, or it is passed in ready-made. The overloads add an
 * explicit culture and the substitution of a single %1 placeholder.
 */
using System;
using System.Globalization;
using System.Reflection;
using System.Resources;

//****************************************************************************************

//=================================================
// Zugriff auf die String-Tabellen
//=================================================

namespace Dormebex.Resource {

	public class NemStringTable
	{
        //================
        // internal
        //================
        private ResourceManager m_myManager;

        //======================
        // public
        //======================

        public NemStringTable(string stringTable)
		{
            // GetExecutingAssembly is the assembly that contains this class, so stringTable must
            // name a resource embedded there.
            Assembly myAssembly = Assembly.GetExecutingAssembly();
            m_myManager = new ResourceManager(stringTable, myAssembly);
		}

        public NemStringTable(Assembly myAssembly, string stringTable)
		{
            m_myManager = new ResourceManager(stringTable, myAssembly);
		}

        public NemStringTable(ResourceManager rm)
		{
            if (rm == null)
                throw new ArgumentNullException();
            m_myManager = rm;
		}

        //==============================================================
        // service methods
        //==============================================================
        // Wird die ID nicht gefunden, wird die ID selbst geliefert.
        //
        public virtual string GetString(string ID)
        {
            string text = m_myManager.GetString(ID);
            if (text == null)
                text = ID;
            return (text);
        }

        public string GetString(string ID, string text1)
        {
            string text = m_myManager.GetString(ID);
            if (text == null)
                text = ID;
            // Every occurrence of %1 is replaced. Example: "File %1 saved" with text1 "a.xml"
            // gives "File a.xml saved". For a missing ID the replacement runs on the ID string
            // itself.
            text = text.Replace("%1", text1);
            return (text);
        }

        public string GetString(string ID, CultureInfo ci)
        {
            // ci selects the culture for the lookup instead of the current UI culture.
            string text = m_myManager.GetString(ID, ci);
            if (text == null)
                text = ID;
            return (text);
        }

        public string GetString(string ID, string text1, CultureInfo ci)
        {
            string text = m_myManager.GetString(ID, ci);
            if (text == null)
                text = ID;
            text = text.Replace("%1", text1);
            return (text);
        }
    }
}
