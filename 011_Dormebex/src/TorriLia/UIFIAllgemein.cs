using System;
using System.Drawing.Design;
using System.Resources;
using System.ComponentModel;
using Dormebex.TypeConverters;
using Dormebex.CadFoundation;
using Dormebex.ConstantLib;
using Dormebex.AttachedData;
using Dormebex.CADWindow;
using Dormebex.Collection;
using Dormebex.GraphicalDialog;
using Dormebex.GraphicsLib;
using Dormebex.Localization;
using Dormebex.MathLib;
using Dormebex.NemDialog;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Commands;
using Dormebex.StyleManager;
using Dormebex.StyleIO;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.ValueTypes;
using Dormebex.Tooltips;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.DordaVik.PG_Data;
using Dormebex.NemDer2DLib;
using Dormebex.Converters;

// CommonData als schnittstelle für alle Parameter der Eigenschaftensteuerung...
namespace Dormebex.NemAll_FemPlatte
{
    /// <summary>
    /// Grunddaten des Dialogs upo. der Grafik, welche mit den Oberflächendaten übereinstimmen!
    /// </summary>
	[GlobalizedType(BaseName = "FemPlatte_Allgemein")]
	public class Allgemein_Data : Dormebex.DordaVik.PG_Data.AllDataBaseClass
	{
	    /// <summary>
	    /// Public fields are not wrapped in properties, so changes to them raise no grid
	    /// notification.
	    /// </summary>
	    public Colors m_colors;
	    public Material_Data m_mats;
	    public int selected_lastfall;
	    public int material_lastid;
	    // Ab 1100
        private ColorSettings m_colorset;
        // PropertyGrid
        // Visible in the Property Grid or not ? True / false
        [Browsable(false)]
        public ColorSettings ColorSet
        {
            // Hidden from the grid; the colour values are edited through ColorSettings itself.
            get { return m_colorset; }
            set { m_colorset = value; }
        }

		/// <summary>
		/// The constructor fills m_colorset from the current values in Colors, so a new object
		/// reflects the colours active at creation time.
		/// </summary>
		public Allgemein_Data() : base(true)
		{
			// Standarteinstellungen..
            // Ab 1100
            m_colorset = new ColorSettings();
		}

        /// <summary>
        /// Virtuelle Methode für Updates von Allgemeinen Daten nach dem Deserialize -->
        /// CommonData Objekt MUSS auf alle Fälle bei Setting zugewiesen werden
        /// </summary>
        /// <returns>aktualisiertes AllDataBaseerbtes CommonData-Objekt (enthält keine Referenzen mehr!)</returns>
        public override AllDataBaseClass UpdateAfterDeserialize()
        {
            // Falls von AllDataBaseClass-erbende Klasse eigene PRivatarrays haben möchte:
            FillPrivateArray();

            // Returns this same instance after FillPrivateArray has rebuilt the private arrays;
            // callers must assign the result back.
            return this;
        }

	}

	/// <summary>
	/// Ereignisdaten für die Aktualisierung eines Lastfalls
	/// </summary>
	public class LoadcaseUdateEventArgs : EventArgs
	{
		public int LoadcaseIndex;
		public int LoadcaseID;
		public bool DeleteLoads;
		public bool ChangeVisibility;
		public bool ChangeVisibilityTo;

		/// <summary>
		/// Konstruktor, die Lastfall-ID wird über den Index ermittelt
		/// </summary>
		/// <param name="index">Index des Lastfalls</param>
		/// <param name="del">Lasten löschen</param>
		/// <param name="change">Sichtbarkeit ändern</param>
		/// <param name="change_to">neue Sichtbarkeit</param>
		public LoadcaseUdateEventArgs(int index, bool del, bool change, bool change_to)
		{
			LoadcaseIndex = index;
			// The ID is read from Lastfalls at construction, so the index must be valid at that
			// moment, and a later reordering of the load cases does not change the stored ID.
			LoadcaseID = Lastfalls.GetAt(index).ID;
			DeleteLoads = del;
			ChangeVisibility = change;
			ChangeVisibilityTo = change_to;
		}
	}

	/// <summary>
	/// Ereignisdaten für die Hilfe-ID
	/// </summary>
	public class HelpIDEventArgs : EventArgs
	{
		/// <summary>
		/// Two plain fields carried with the event, the ID and a flag for clearing it.
		/// </summary>
		public int HelpID;
		public bool ResetHelpID;

		/// <summary>
		/// Konstruktor
		/// </summary>
		/// <param name="helpID">Hilfe-ID</param>
		/// <param name="reset_helpID">Hilfe-ID zurücksetzen</param>
		public HelpIDEventArgs(int helpID, bool reset_helpID)
		{
			HelpID = helpID;
			ResetHelpID = reset_helpID;
		}
	}
}
