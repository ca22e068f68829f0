using System;
using Dormebex.DordaVik.PG_Data;
using System.ComponentModel;
using System.Resources;

namespace Dormebex.NemAll_FemPlatte
{
    /// <summary>
    /// PropertyGrid-Datenklasse für Brüstungsdaten
    /// </summary>
    public class Bruestung_Data : AllDataBaseClass
    {
        private Bruestung_Abmessungen[] m_abmessungen;

        [Dormebex.PropertyGrid.Attribut.GlobalizedProperty(DisplayNameId = "Brustung_Eigensch")]
        [Dormebex.PropertyGrid.Attribut.PropertyOrder(0)]
        [Dormebex.PropertyGrid.Attribut.PropertySvg(ActiveSvgFile = "Bruestung_AufT")]
        [Browsable(true)]
        public Bruestung_Abmessungen[] Abmessungen
        {
            get { return m_abmessungen; }
            set { m_abmessungen = value; }
        }
        /// <summary>
        /// Konstruktor
        /// </summary>
        public Bruestung_Data()
            : base(true)
        {
            this.FavoritFileExtension = "(*.dat)|*.dat";

            // Every new instance starts with one entry that is already subscribed to
            // ChangeSvgFile.
            Realloc_Data(1);
        }

        /// <summary>
        /// Flächen-Svg-File wechseln
        /// </summary>
        /// <param name="sender">Vom Svg-File abhängendes Objekt</param>
        /// <param name="svg_file">Neues Svg-File</param>
        public void ChangeSvgFile(Object sender, string svg_file)
        {
            // Only requests from a Bruestung_Abmessungen entry are acted on; anything else is
            // ignored.
            if (sender is Bruestung_Abmessungen)
            {
                // The loop walks every data object in the base collection, not only the sender, so
                // one entry's request switches the image of all matching entries, whether they show
                // one parapet or the whole array.
                for (int i = 0; i < this.dataobjects.Count; ++i)
                {
                    DataBaseClass dataObject = (DataBaseClass)this.dataobjects[i];
                    if (dataObject.DataBaseClass_Datobject is Bruestung_Abmessungen ||
                        dataObject.DataBaseClass_Datobject is Bruestung_Abmessungen[])
                        dataObject.DataBaseClass_SvgFile = svg_file;
                }
            }
        }
        public override AllDataBaseClass UpdateAfterDeserialize()
        {
            this.FillPrivateArray();
            return this;
        }
        public bool Realloc_Data(int length)
        {
            // This replaces the whole array and its earlier entries. A length of zero leaves an
            // empty array, and a negative length throws.
            m_abmessungen = new Bruestung_Abmessungen[length];
            for (int i = 0; i < length; ++i)
            {
                m_abmessungen[i] = new Bruestung_Abmessungen();
                // Each entry must be subscribed here, or its image change requests would reach no
                // handler.
                m_abmessungen[i].ChangeSvgFileEvent += new Bruestung_Abmessungen.ChangeSvgFileDelegate(ChangeSvgFile);                
            }
            return true;
        }
    }
}
