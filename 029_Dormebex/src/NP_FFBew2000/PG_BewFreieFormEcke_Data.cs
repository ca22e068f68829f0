/*
 * Holds the per-corner settings of a free-form reinforcement shape and shows the values of one
 * selected corner in a property grid. The corners live in an ArrayList of EckeData objects, and
 * the 1-based m_EckNummer picks which one the EckTyp_n, BiegerolleAlsFaktor_n and
 * Schlaufendurchmesser_n properties read and write. Each setter stores the new value first and
 * then passes it to SendValueToDormerio, which can cause the value to be reverted. Corners are
 * added by copying the selected one and removed from the end of the list. The corner type decides
 * whether the bending-roll factor or the loop diameter is visible.
 */
using System;
using System.Collections;
using System.Reflection;
using System.ComponentModel;
using System.Xml.Serialization;

using Dormebex.PropertyGrid.Attribut;
using Dormebex.ReinforcementNET;
using Dormebex.SyvoLix;
using Dormebex.SyvoLix.Converters;
using Dormebex.PropertyGridNet.PGTypeEditors;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using System.Drawing.Design;
using Dormebex.Interfaces;

namespace Dormebex.NP_FFBew2000
{
    [GlobalizedType(BaseName = "NP_FFBew2000StringTable", SelectableGOinSVG = "F01_02, F03_04, F05_06, F07_08")]
    [TypeConverter(typeof(Converter_PG_BewFreieFormEcke_Data))]
    /// <summary>
    /// PGData class für die Ecken der freien Form Bewehrung.
    /// Die 2D Propertygrid Klasse - wird von Anwendern zur Wertübergabe benutzt - Objektliste ist gefüllt
    /// </summary>
    public class PG_BewFreieFormEcke_Data : Dormebex.DordaVik.PG_Data.PG_DynamicBaseClass
    {
        #region Variablen
        /// <summary>
        /// die aktuelle Eckennummer
        /// </summary>
        private int m_EckNummer;

        /// <summary>
        /// Ecken Datenstruktur:
        ///  Anzahl = m_Ecken_n + 1
        ///  d.h. auch das letzte Segment besteht immer aus der Gruppe von Werten
        /// </summary>
        private ArrayList m_EckeData;

        #endregion

        #region Properties
        /// <summary>
        /// die aktuelle Eckennummer
        /// </summary>
        [Browsable(false)]
        [XmlIgnore]
        public int EckNummer
        {
            set
            {
                // No range check is done here; an out-of-range number is handled by the fallback
                // in EckeData_n.
                m_EckNummer = value;
            }
            get
            {
                return m_EckNummer;
            }
        }

        /// <summary>
        /// Ecken Datenstruktur:
        ///  Anzahl = m_Ecken_n + 1
        ///  d.h. auch das letzte Segment besteht immer aus der Gruppe von Werten
        /// </summary>
        [XmlIgnore]
        [Browsable(false)]
        public ArrayList EckeData
        {
            get
            {
                return m_EckeData;
            }
            set
            {
                m_EckeData = value;
            }
        }
        /// <summary>
        /// Ecken Datenstruktur:
        ///  Anzahl = m_Ecken_n + 1
        ///  d.h. auch das letzte Segment besteht immer aus der Gruppe von Werten
        /// </summary>
        [Browsable(false)]
        [XmlIgnore]
        public EckeData EckeData_n
        {
            get
            {
                // EckNummer is 1-based, so numbers 1..Count map to indexes 0..Count-1. Any other
                // value, such as 0 or Count+1, falls back to the first corner. If the list is
                // empty, index 0 throws.
                if (m_EckNummer <= m_EckeData.Count && m_EckNummer > 0)
                    return m_EckeData[m_EckNummer - 1] as EckeData;
                else
                    return m_EckeData[0] as EckeData;
            }
        }

        /// <summary>
        /// Art der Ecke
        /// 
        /// Es gibt Biegerollen, Schlaufen
        /// </summary>
        [TypeConverter(typeof( Converter_EckTyp))]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [PropertyOrder(25)]
        [GlobalizedProperty(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_ECKETYPTYP",DescriptionId="IDS_ECKETYPTYP_DESC")]
        public EckTyp EckTyp_n
        {
            get
            {
                return EckeData_n.m_EckTyp_n;
            }
            set
            {
                // The old value is kept so that it can be restored if SendValueToDormerio returns
                // 1.
                EckTyp oldValue = EckeData_n.m_EckTyp_n;
                EckeData_n.m_EckTyp_n = value;
                
                int iret = this.SendValueToDormerio("EckTyp_n", EckeData_n.m_EckTyp_n);
                // A return of 1 restores the old type and a return of 10 forces Biegerolle. Any
                // other code keeps the new type and updates which fields are visible. The first
                // two branches do not call SetPropertyCommands.
                if (iret == 1)
                {//Rückgängig machen
                    EckeData_n.m_EckTyp_n = oldValue;
                }
                else if (iret == 10)
                    EckeData_n.m_EckTyp_n = EckTyp.Biegerolle;
                else
                    SetPropertyCommands();
            }
        }

        /// <summary>
        /// Faktor für einen Biegerollendurchmesser
        /// </summary>
        [Editor(typeof(Editor_PaintBitmap), typeof( UITypeEditor))]
        [PropertySvg(ActiveSvgFile = "Stabform_Activ", SvgId = "BRD", SvgEditable = true)]
        [TypeConverter(typeof(Converter_IngBauBiegerolle))]
        [PropertyGrResourcesType(GrResourcesType.ARCHITECTURE_SCRIPTING_REINFORCING_BAR_SHAPE)]
        [PropertyOrder(26)]
        [GlobalizedProperty(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_BIEGEROLLE_AS_FACTOR", DescriptionId = "IDS_BIEGEROLLE_AS_FACTOR_DESC")]
        public double BiegerolleAlsFaktor_n
        {
            get
            {
                return EckeData_n.m_BiegerolleAlsFaktor_n;
            }
            set
            {
                double oldValue = EckeData_n.m_BiegerolleAlsFaktor_n;
                EckeData_n.m_BiegerolleAlsFaktor_n = value;
                
                // The value is sent under the key Biegerolle, not under the property name. Only a
                // return of 1 is handled, and it restores the previous factor.
                int iret = this.SendValueToDormerio("Biegerolle", EckeData_n.m_BiegerolleAlsFaktor_n);
                if (iret == 1)
                {//Rückgängig machen
                    EckeData_n.m_BiegerolleAlsFaktor_n = oldValue;
                }
            }
        }

        /// <summary>
        /// Durchmesser der Schlaufe in mm
        /// </summary>
        [GlobalizedProperty(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_SCHLAUFENDURCHMESSER", DescriptionId = "IDS_SCHLAUFENDURCHMESSER_DESC")]
        [PropertyOrder(27)]
        [PropertySvg(ActiveSvgFile = "Stabform_Activ", SvgId = "SFD", SvgEditable = true)]
        [TypeConverter(typeof(Converter_Dimension))]
        [Editor(typeof(Editor_PaintBitmap),typeof(UITypeEditor))]
        public double Schlaufendurchmesser_n
        {
            set
            {
                double oldValue = EckeData_n.m_Schlaufendurchmesser_n;
                EckeData_n.m_Schlaufendurchmesser_n = value;
                
                // This setter follows the same pattern: a return of 1 restores the previous
                // diameter, and every other code keeps the new one.
                int iret = this.SendValueToDormerio("Schlaufendurchmesser_n", EckeData_n.m_Schlaufendurchmesser_n);
                if (iret == 1)
                {//Rückgängig machen
                    EckeData_n.m_Schlaufendurchmesser_n = oldValue;
                }
            }
            get
            {
                return EckeData_n.m_Schlaufendurchmesser_n;
            }
        }

        #endregion

        #region Konstruktoren
        static PG_BewFreieFormEcke_Data()
        {
           // Runs once before the type is first used and builds the string table from this
           // assembly under the same base name used in the GlobalizedType attribute.
           Resource.NemStringTable stringTable = new Resource.NemStringTable(Assembly.GetExecutingAssembly(), "NP_FFBew2000StringTable");
        }

        /// <summary>
        /// Konstruktor - WICHTIG
        /// </summary>
        public PG_BewFreieFormEcke_Data()
        {
            EckNummer = 1; // wird bei der Ausgabe im Editor durch den aktuellen Wert ersetzt
            // The list starts with one default corner (Biegerolle, factor 4, loop diameter 150
            // mm), so EckeData_n always has an element at index 0 to fall back on.
            EckeData = new ArrayList();
            EckeData.Add(new EckeData());

            // AddPropertyCommands must run first, because SetPropertyCommands looks up the
            // commands by name.
            AddPropertyCommands();
            SetPropertyCommands();
        }
        #endregion

        #region Methoden
        /// <summary>
        /// neue Ecke hinzufügen, die für den Endpunkt gedacht ist und noch in einen normalen Stab umgewandelt werden kann
        /// </summary>
        public void EckeAddieren()
        {
            // The new corner copies the selected corner, including its factor and its norm flag.
            EckeData.Add(new EckeData(this.EckeData_n));

            // The selection moves to the new last corner. If that corner is not a Biegerolle, the
            // type is reset through the property setter, which also calls SendValueToDormerio.
            m_EckNummer = EckeData.Count;
            if (EckTyp_n != EckTyp.Biegerolle)
                EckTyp_n = EckTyp.Biegerolle;
            SetPropertyCommands();
        }

        /// <summary>
        /// Ecke entfernen
        /// </summary>
        public void EckeLoeschen(bool temporaryPreviewEcke)
        {
            int zuALoeschen;
            // With true, the last corner (the preview) is removed; with false, the one before it
            // is removed. For example, with Count 4, true removes index 3 and false removes index
            // 2.
            if (temporaryPreviewEcke)
            {
                zuALoeschen = EckeData.Count - 1;
            }
            else
            {
                zuALoeschen = EckeData.Count - 2;
            }

            // At least one corner always remains: with Count 1 nothing is removed, and with Count
            // 0 the index is negative.
            if (zuALoeschen > -1 && EckeData.Count > 1)
            {
                EckeData.RemoveAt(zuALoeschen);
                // This converts the removed index to a 1-based number so the selection can be
                // clamped. For example, with Count 4, false and EckNummer 4, index 2 is removed,
                // zuALoeschen becomes 3, and EckNummer drops to 3, which is still within the new
                // Count of 3.
                zuALoeschen++;
                if (m_EckNummer > zuALoeschen)
                    m_EckNummer = zuALoeschen;
                if (m_EckNummer > EckeData.Count)
                    m_EckNummer = EckeData.Count;
            }
        }

        public EckeData EckeDataAt(int index)
        {
            // The index here is 0-based, unlike EckNummer. Any index outside 0..Count-1 throws a
            // plain Exception.
            if (index < EckeData.Count && index > -1)
                return EckeData[index] as EckeData;
            else
                throw new Exception("The operation is not allowed!");
        }

        /// <summary>
        /// Copies the selected corner's three values from data into this object's selected corner
        /// through the setters. Each value therefore passes through SendValueToDormerio and may be
        /// reverted. The type is set first, so visibility is updated before the two values are
        /// copied. The norm flag is not copied.
        /// </summary>
        public void Serialize(PG_BewFreieFormEcke_Data data)
        {
            EckTyp_n = data.EckTyp_n;
            BiegerolleAlsFaktor_n = data.BiegerolleAlsFaktor_n;
            Schlaufendurchmesser_n = data.Schlaufendurchmesser_n;
        }

        /// <summary>
        /// Only Biegerolle corners are changed. With initialize set to true, every Biegerolle
        /// corner gets normBrd and is marked as following the norm. With false, only corners
        /// already marked with 1 are updated. Fields are written directly, so SendValueToDormerio
        /// is not called.
        /// </summary>
        public void NormBiegerolleBeruecksichtigen(double normBrd, bool initialize)
        {
            foreach (EckeData eD in m_EckeData)
            {
                if (eD.m_EckTyp_n == EckTyp.Biegerolle)
                {
                    if (initialize)
                    {
                        eD.m_BiegerolleAlsFaktor_n = normBrd;
                        eD.m_BiegerolleIstNachNorm_n = 1;
                    }
                    else
                    {
                        if (eD.m_BiegerolleIstNachNorm_n == 1)
                        {
                            eD.m_BiegerolleAlsFaktor_n = normBrd;
                        }
                    }
                }
            }
        }
        #endregion

        #region Private Methods
        private void AddPropertyCommands()
        {
            // Each command is registered under its property name, which is the key that
            // SetPropertyCommands and SetReadOnly use to find it.
            PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("EckTyp_n", true, false));
            PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("BiegerolleAlsFaktor_n", true, true));
            PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("Schlaufendurchmesser_n", true, true));
        }

        public void SetPropertyCommands()
        {
            // A type other than Biegerolle or Schlaufe leaves visibility as it was.
            if (EckTyp_n == EckTyp.Biegerolle) // Biegerollentyp
            {
                PropertyCommands["BiegerolleAlsFaktor_n"].Visible = true;
                PropertyCommands["Schlaufendurchmesser_n"].Visible = false;
            }
            else if (EckTyp_n == EckTyp.Schlaufe)// Schlaufentyp
            {
                PropertyCommands["BiegerolleAlsFaktor_n"].Visible = false;
                PropertyCommands["Schlaufendurchmesser_n"].Visible = true;
            }
        }

        public void SetReadOnly(bool readOnly, ActivityType activityType)
        {
            // The corner type is also locked when activityType is Modify, while the two size
            // values follow only readOnly.
            PropertyCommands["EckTyp_n"].ReadOnly = readOnly || activityType == ActivityType.Modify;
            PropertyCommands["BiegerolleAlsFaktor_n"].ReadOnly = readOnly;
            PropertyCommands["Schlaufendurchmesser_n"].ReadOnly = readOnly;
        }
        #endregion
    }
//end of class PG_BewFreieFormEcke_Data

}
//end of namespace Dormebex.NP_FFBew2000
