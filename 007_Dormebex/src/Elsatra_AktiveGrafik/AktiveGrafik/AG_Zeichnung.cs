/*
 * Holds one drawing's name strings, a BaseArray of CBase objects and a Hashtable that maps each
 * object's identifier to its index in that array. Indices are recorded only through
 * AddHtBaseArray, which takes the array's current last position, so a caller adds an object to
 * AG_BaseArray first and then registers it. Both collections have public setters, and replacing
 * one does not rebuild the other.
 */
using System.Collections;
using Dormebex.NBase.Objects;
using Dormebex.NBase.Resources;

namespace Dormebex.Nem_AktiveGrafik.AktiveGrafik
{
    public class AG_Zeichnung
    {
        private string m_sAG_IDName;
        private string m_sAG_AliasIDName;
        private string m_sAG_IDddName;
        private string m_sAG_IDString;
        private string m_sAG_IDString_neu;
        private string m_sAG_DateiName;
        private string m_sAG_GroupName;
        private string m_sAG_BckPictName;
        private string m_sAG_KontextMenu_Text;

        /// <summary>
        /// The ordered objects of the drawing; positions here are the values stored in
        /// m_AG_htBaseArray.
        /// </summary>
        private BaseArray m_AG_BaseArray;
        /// <summary>
        /// Keys are identifier strings and values are int indices into m_AG_BaseArray; the first
        /// index stored for a key is kept.
        /// </summary>
        private Hashtable m_AG_htBaseArray;

        public AG_Zeichnung()
        {
            m_sAG_IDName = string.Empty;
            m_sAG_AliasIDName = string.Empty;
            m_sAG_IDddName = string.Empty;
            // Unlike the other strings, the identifier starts as "S" rather than empty.
            m_sAG_IDString = "S";
            m_sAG_IDString_neu = string.Empty;
            m_sAG_DateiName = string.Empty;
            m_sAG_GroupName = string.Empty;
            m_sAG_BckPictName = string.Empty;
            m_sAG_KontextMenu_Text = string.Empty;
            m_AG_BaseArray = new BaseArray();
            m_AG_htBaseArray = new Hashtable();
        }
        /// <summary>
        /// Same defaults as the parameterless constructor, except that the file name comes from the
        /// argument.
        /// </summary>
        public AG_Zeichnung(string svgname)
        {
            m_sAG_IDName = string.Empty;
            m_sAG_AliasIDName = string.Empty;
            m_sAG_IDddName = string.Empty;
            m_sAG_IDString = "S";
            m_sAG_IDString_neu = string.Empty;
            m_sAG_DateiName = svgname;
            m_sAG_GroupName = string.Empty;
            m_sAG_BckPictName = string.Empty;
            m_sAG_KontextMenu_Text = string.Empty;
            m_AG_BaseArray = new BaseArray();
            m_AG_htBaseArray = new Hashtable();
        }

        public BaseArray AG_BaseArray
        {
            get { return m_AG_BaseArray; }
            set { m_AG_BaseArray = value; }
        }
        public Hashtable AG_htBaseArray
        {
            get { return m_AG_htBaseArray; }
            set { m_AG_htBaseArray = value; }
        }
        /// <summary>
        /// Registers baseObject under IDstring, or under ID_Object when IDstring is empty; when
        /// both are empty nothing is stored. The stored value is m_AG_BaseArray.Count - 1, so it is
        /// correct only right after baseObject was appended: with three objects in the array the
        /// key maps to 2, and with an empty array it maps to -1.
        /// </summary>
        public void AddHtBaseArray( CBase baseObject)
        {
            if (baseObject.IDstring != string.Empty)
            {
                // A key that is already present keeps its earlier index, and the later object is
                // not registered.
                if (!m_AG_htBaseArray.ContainsKey(baseObject.IDstring) )
                {
                    // Schlüssel ist nicht vorhanden
                    m_AG_htBaseArray.Add(baseObject.IDstring, m_AG_BaseArray.Count -1 );
                }
            }
            else
                if (baseObject.ID_Object != string.Empty)
                {
                    if (!m_AG_htBaseArray.ContainsKey(baseObject.ID_Object))
                    {
                        // Schlüssel ist nicht vorhanden
                        m_AG_htBaseArray.Add(baseObject.ID_Object, m_AG_BaseArray.Count -1 );
                    }
                }
        }
        public string AG_IDddName
        {
            get { return m_sAG_IDddName; }
            set { m_sAG_IDddName = value; }
        }
        public string AG_IDName
        {
            get { return m_sAG_IDName; }
            set { m_sAG_IDName = value; }
        }
        public string AG_AliasIDName
        {
            get { return m_sAG_AliasIDName; }
            set { m_sAG_AliasIDName = value; }
        }
        public string AG_IDString
        {
            get { return m_sAG_IDString; }
            set { m_sAG_IDString = value; }

        }
        public string AG_IDString_neu
        {
            get { return m_sAG_IDString_neu; }
            set { m_sAG_IDString_neu = value; }

        }
        public string AG_DateiName
        {
            get { return m_sAG_DateiName; }
            set { m_sAG_DateiName = value; }

        }
        public string AG_GroupName
        {
            get { return m_sAG_GroupName; }
            set { m_sAG_GroupName = value; }

        }
        public string AG_BckPictName
        {
            get { return m_sAG_BckPictName; }
            set { m_sAG_BckPictName = value; }

        }
        public string AG_KontextMenu_Text
        {
            get { return m_sAG_KontextMenu_Text; }
            set { m_sAG_KontextMenu_Text = value; }

        }

    }
}
