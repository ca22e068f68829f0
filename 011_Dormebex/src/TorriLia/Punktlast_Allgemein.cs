/*
 * Backs one point load in the property grid: a load-case name plus force Fz, moments Mx and My,
 * angle Wink and position PunktX/PunktY. Each value setter raises PGDataChangedEvent so that
 * listeners can refresh. The load case is tied to the shared Lastfalls selection: construction
 * reads the selected case, and assigning NameList moves that selection and notifies the host
 * module through Allg2000FC messages. A button on the NameList editor opens a load-case dialog.
 * The dialog's result either commits the new selection or restores the previous one.
 */
using System;
using System.ComponentModel;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Runtime.CompilerServices;
using System.Xml.Serialization;

using Dormebex.PropertyGrid.Attribut;
using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Commands;
using Dormebex.Delegates;
using Dormebex.Interfaces;
using Dormebex.TypeConverters;
using Dormebex.TorriLia.TypeConverters;

namespace Dormebex.NemAll_FemPlatte
{
    //Punktlast
    [GlobalizedType(BaseName = "FemPlatte_Punktlast")]
	public class Punktlast_Allgemein : PG_BaseClass
	{
		/// <summary>
		/// When true, the PunktX and PunktY property commands are shown; when false, they are
		/// hidden (see Modify).
		/// </summary>
		private bool m_modify;
		private double m_fz;
		private double m_mx;
		private double m_my;
		private double m_wink;
        private string m_name;
        private double m_pointX;
        private double m_pointY;
		/// <summary>
		/// Backing delegates for the four custom events below. Their add and remove accessors
		/// combine and remove handlers under MethodImplOptions.Synchronized, which locks on this
		/// instance.
		/// </summary>
		private PGDataChangedDelegate cb;
		private TakeOverDelegate cc;
		private LoadcasesUpdateDelegate cd;
		private HelpIDUpdateDelegate ce;

		public event PGDataChangedDelegate PGDataChangedEvent
		{
			[ MethodImpl( MethodImplOptions.Synchronized ) ]
			add
			{
				cb = ( PGDataChangedDelegate )Delegate.Combine( cb, value );
			}
			[ MethodImpl( MethodImplOptions.Synchronized ) ]
			remove
			{
				cb = ( PGDataChangedDelegate )Delegate.Remove( cb, value );
			}
		}

		public event TakeOverDelegate TakeOverEvent
		{
			[ MethodImpl( MethodImplOptions.Synchronized ) ]
			add
			{
				cc = ( TakeOverDelegate )Delegate.Combine( cc, value );
			}
			[ MethodImpl( MethodImplOptions.Synchronized ) ]
			remove
			{
				cc = ( TakeOverDelegate )Delegate.Remove( cc, value );
			}
		}

		public event LoadcasesUpdateDelegate LoadcasesUpdateEvent
		{
			[ MethodImpl( MethodImplOptions.Synchronized ) ]
			add
			{
				cd = ( LoadcasesUpdateDelegate )Delegate.Combine( cd, value );
			}
			[ MethodImpl( MethodImplOptions.Synchronized ) ]
			remove
			{
				cd = ( LoadcasesUpdateDelegate )Delegate.Remove( cd, value );
			}
		}

		public event HelpIDUpdateDelegate HelpIDUpdateEvent
		{
			[ MethodImpl( MethodImplOptions.Synchronized ) ]
			add
			{
				ce = ( HelpIDUpdateDelegate )Delegate.Combine( ce, value );
			}
			[ MethodImpl( MethodImplOptions.Synchronized ) ]
			remove
			{
				ce = ( HelpIDUpdateDelegate )Delegate.Remove( ce, value );
			}
		}

		public Punktlast_Allgemein() : base()
		{
			// The initial name follows whatever load case is currently selected in the shared
			// Lastfalls list, and stays empty when none is found.
			Lastfall lf = Lastfalls.GetAt( Lastfalls.Lastfall_Selected );
			if ( lf != null ) m_name = lf.Name;
			else m_name = String.Empty;

			m_fz = 0.00;
			m_mx = 0.00;
			m_my = 0.00;
			m_wink = 0.00;

            m_pointX = 0.00;
            m_pointY = 0.00;

			// Registers button 3 on the NameList editor so that pressing it runs
			// StartLastfallTable.
			UITypeEditorExCommand cmd = new UITypeEditorExCommand( "NameList" );
			cmd.AddButton( 3 , new Property_Edit( StartLastfallTable ) );
			UITypeEditorExCommands.Add( cmd );

            // These entries must be registered here because the Modify setter looks them up by
            // name to toggle their visibility.
            PropertyCommands.Add(new PropertyCommand("PunktX", false, false));
            PropertyCommands.Add(new PropertyCommand("PunktY", false, false));
		}

		/// <summary>
		/// Opens the load-case dialog modally. When Modify is set, the dialog's load-case changes
		/// are forwarded through LoadcasesUpdateEvent.
		/// </summary>
		private void StartLastfallTable( object sender, EventArgs e )
		{
			NemAll_FemPlatte_Last_Form form = new NemAll_FemPlatte_Last_Form();
            if (Modify) form.LoadcasesChangedEvent += new LoadcasesChangedDelegate(LoadcasesChanged);

			// The selected index and the CommonDataChanged flag are saved so that a cancelled
			// dialog can restore both.
			int tali = Lastfalls.Lastfall_Selected;
			bool ccd = CommonData.CommonDataChanged;

			//begin help
			if ( ce != null ) ce.Invoke( this , new HelpIDEventArgs( 7090 , false ) );
			else
			{
				// Without a HelpIDUpdateEvent subscriber, the help ID is set directly and function
				// 905 is sent, which StartInputFunction turns into command 1024 + 905 = 1929. The
				// matching end sends 906, which becomes 1930.
				CommonData.ActualHelpID = 7090;
				StartInputFunction( 905 );
			}
			DialogResult dr = form.ShowDialog();

			//end help
			if ( ce != null ) ce.Invoke( this , new HelpIDEventArgs( 0 , true ) );
			else StartInputFunction( 906 );

			// On any result other than OK, NameList is given the name at the saved index, and its
			// setter moves the selection back. On OK, it takes the name the dialog left selected.
			// Either way the setter sends its module messages and raises PGDataChangedEvent.
			if ( dr != DialogResult.OK )
			{
				NameList = Lastfalls.GetAt( tali ).Name;
				CommonData.CommonDataChanged = ccd;
			}
			else NameList = Lastfalls.GetAt( Lastfalls.Lastfall_Selected ).Name;
		}

		/// <summary>
		/// Raises TakeOverEvent with this instance as sender and null event arguments; nothing
		/// happens without subscribers.
		/// </summary>
		public void TakeOver()
		{
			if ( cc != null ) cc( this , null );
		}

		/// <summary>
		/// Relays a LoadcasesChangedEvent from the dialog to LoadcasesUpdateEvent, keeping the
		/// original sender and arguments.
		/// </summary>
		public void LoadcasesChanged( object sender , LoadcaseUdateEventArgs e )
		{
			if ( cd != null ) cd( sender , e );
		}

		private void StartInputFunction( int nummer )
		{
			int ModulNummer = 42;
			// Commands are offset by 1024 and always go to module 42.
			int commando = 1024 + nummer;
			Allg2000FC.SendFunctionMessage( ModulNummer , commando );
		}

        #region Public_Properties

        [Browsable(true)]
        [PropertyOrder(1)]
        [TypeConverter(typeof(NA_FP_Lastfall_List_Name_Converter))]
        [XmlIgnore]
        [GlobalizedProperty(DisplayNameId = "Punktlast_Lastfall",
        DescriptionId = "Punktlast_Lastfall_Desc",
        CategoryId = "Punktlast_Eigensch",
        CategoryOrder = 1)]
        [Category("Punktlast_Eigensch")]
        public string NameList
        {
            get
            {
                return m_name;
            }
            set
            {
                int ModulNummer = 42;
                int commando;
                // If the currently selected load case is not marked visible, command 1924 is sent
                // before the selection changes.
                if (Lastfalls.GetAt(Lastfalls.Lastfall_Selected).Sichtbar == false)
                {
                    commando = 1924;
                    Allg2000FC.SendFunctionMessage(ModulNummer, commando);
                }
                // The shared selection follows the new name. A name that is not found gives -1,
                // which is replaced by index 0, while m_name keeps the unmatched value. Command
                // 1925 is then sent in every case.
                Lastfalls.Lastfall_Selected = Lastfalls.GetLastfallIndex(value);
                m_name = value;
                if (Lastfalls.Lastfall_Selected == -1)
                    Lastfalls.Lastfall_Selected = 0;
                commando = 1925;
                Allg2000FC.SendFunctionMessage(ModulNummer, commando);
                if (cb != null) cb();
            }
        }

        /// <summary>
        /// Fz, Mx, My and Wink form the load category with rounding converters. Each setter stores
        /// the value without a range check and then raises PGDataChangedEvent if a handler is
        /// attached.
        /// </summary>
        [Category("Punktlast_Eigensch")]
        [GlobalizedProperty(DisplayNameId = "Punktlast_Fz",
        DescriptionId = "Punktlast_Fz_Desc",
        CategoryId = "Punktlast_Eigensch",
        CategoryOrder = 1)]
        [PropertySvg(SvgId = "AG01", SvgEditable = true)]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_Round_Double))]
        [PropertyDecPlaces(DecimalPlaces = -3)]
        [PropertyOrder(2)]
        [Browsable(true)]
        public double Fz
        {
            get { return m_fz; }
            set { m_fz = value; if (cb != null) cb(); }
        }

        [Category("Punktlast_Eigensch")]
        [GlobalizedProperty(DisplayNameId = "Punktlast_Mx",
        DescriptionId = "Punktlast_Mx_Desc",
        CategoryId = "Punktlast_Eigensch",
        CategoryOrder = 1)]
        [PropertySvg(SvgId = "AG02", SvgEditable = true)]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_Round_Double))]
        [PropertyDecPlaces(DecimalPlaces = -3)]
        [PropertyOrder(3)]
        [Browsable(true)]
        public double Mx { get { return m_mx; } set { m_mx = value; if (cb != null) cb(); } }

        [Category("Punktlast_Eigensch")]
        [GlobalizedProperty(DisplayNameId = "Punktlast_My",
        DescriptionId = "Punktlast_My_Desc",
        CategoryId = "Punktlast_Eigensch",
        CategoryOrder = 1)]
        [PropertySvg(SvgId = "AG03", SvgEditable = true)]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_Round_Double))]
        [PropertyDecPlaces(DecimalPlaces = -3)]
        [PropertyOrder(4)]
        [Browsable(true)]
        public double My { get { return m_my; } set { m_my = value; if (cb != null) cb(); } }

        [Category("Punktlast_Eigensch")]
        [GlobalizedProperty(DisplayNameId = "Punktlast_Wink",
        DescriptionId = "Punktlast_Wink_Desc",
        CategoryId = "Punktlast_Eigensch",
        CategoryOrder = 1)]
        [PropertySvg(SvgId = "AG04", SvgEditable = true)]
        [TypeConverter(typeof(Converter_Angle))]
        [PropertyDecPlaces(DecimalPlaces = -6)]
        [PropertyOrder(5)]
        [Browsable(true)]
        public double Wink { get { return m_wink; } set { m_wink = value; if (cb != null) cb(); } }

        /// <summary>
        /// PunktX and PunktY form the geometry category and are shown or hidden through the Modify
        /// property.
        /// </summary>
        [Category("Punktlast_Geom")]
        [GlobalizedProperty(DisplayNameId = "Punktlast_PunktX",
        DescriptionId = "Punktlast_PunktX_Desc",
        CategoryId = "Punktlast_Geom",
        CategoryOrder = 2)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertyDecPlaces(DecimalPlaces = -3)]
        [PropertyOrder(1)]
        [Browsable(true)]
        public double PunktX { get { return m_pointX; } set { m_pointX = value; if (cb != null) cb(); } }

        [Category("Punktlast_Geom")]
        [GlobalizedProperty(DisplayNameId = "Punktlast_PunktY",
        DescriptionId = "Punktlast_PunktY_Desc",
        CategoryId = "Punktlast_Geom",
        CategoryOrder = 2)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertyDecPlaces(DecimalPlaces = -3)]
        [PropertyOrder(2)]
        [Browsable(true)]
        public double PunktY { get { return m_pointY; } set { m_pointY = value; if (cb != null) cb(); } }

        /// <summary>
        /// Toggles whether the position rows PunktX and PunktY are visible, and also decides
        /// whether StartLastfallTable forwards load-case changes. It is excluded from XML
        /// serialization.
        /// </summary>
        [Browsable( false ), XmlIgnore]
        public bool Modify
        {
            get { return m_modify; }
            set
            {
                m_modify = value;
                if ( m_modify == true )
                {
                    PropertyCommands[ "PunktX" ].Visible = true;
                    PropertyCommands[ "PunktY" ].Visible = true;
                }
                else
                {
                    PropertyCommands[ "PunktX" ].Visible = false;
                    PropertyCommands[ "PunktY" ].Visible = false;
                }
            }
        }

        [XmlIgnore]
        [Browsable(false)]
        public Int32 LastfallID
        {
            // Resolves NameList to an index and returns that load case's ID, or -1 when no load
            // case is found at that index.
            get
            {
                if (Lastfalls.GetAt(Lastfalls.GetLastfallIndex(NameList)) != null)
                {
                    return Lastfalls.GetAt(Lastfalls.GetLastfallIndex(NameList)).ID;
                }
                return -1;
            }

            set
            {
                // Looks the load case up by ID and assigns its name, or an empty string if none
                // matches. Both paths go through the NameList setter, so the shared selection and
                // the module messages follow.
                Lastfall lf = Lastfalls.GetLastfall(value);
                if (lf != null)
                {
                    NameList = lf.Name;
                    return;
                }
                NameList = string.Empty;
            }
        }

        #endregion
    }
}
