/*
 * Holds two directions and two Masse objects for a property grid, and keeps them in step. The
 * constructor creates the production and loading Masse, tags each with its MasseType, forwards
 * their PGRefresh to OnPropertyGridViewRefresh, and adds the editor buttons. Assigning
 * Spannrichtung or Blickrichtung runs a fixed chain: store, send SetMasse requests, refresh the
 * grid, update the Masse objects, then raise UpdateModifiedNOIObject. Every step except the Masse
 * update is gated on DialogUpdate. Button handlers either ask the host to start a named input
 * function or flip a direction and reassign it through the property, so the same chain runs again.
 */
using System;
using System.Drawing.Design;
using System.ComponentModel;
using Dormebex.PGEditorControls;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.Delegates;
using Dormebex.Modelierer.StringTables;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.PropertyGrid.Commands;

using Dormebex.DordaVik.PG_Data;
using Dormebex.Modelierer.Converters;

namespace Dormebex.Modelierer.PG_Data
{
	[GlobalizedType(BaseName = "NPModeliererStringTable", Properties_Sort = false)]
	public class FTWProduction_Data : PG_BaseClass
	{
		// Members
        private double m_spannrichtung;
        private Blickrichtung m_blickrichtung;

		private Masse m_prodmasse;
		private Masse m_verlmasse;

        public override event OnPropertyGridViewRefreshDelegate OnPropertyGridViewRefresh;
        public event UpdateModifiedNOIObjectDelegate UpdateModifiedNOIObject;
        public event StartInputFunctionDelegate StartInputFunction;
        public event SetMasseDelegate SetMasse;
        

        public FTWProduction_Data()
		{
            m_spannrichtung = 0;
            m_blickrichtung = new Blickrichtung();

			m_prodmasse = new Masse(true);
			m_prodmasse.m_type = MasseType.NP_Produktionsmasse;

			m_verlmasse = new Masse(false);
			m_verlmasse.m_type = MasseType.NP_Verlademasse;

			// Both Masse objects forward to the same handler, so a refresh request from either one
			// reaches the grid.
			m_prodmasse.PGRefresh += new PGRefreshDelegate(Masse_PGRefresh);
			m_verlmasse.PGRefresh += new PGRefreshDelegate(Masse_PGRefresh);

			AddBtnForProperty();
		}

        /// <summary>
        /// Forwards without checking DialogUpdate, unlike the refreshes inside the property
        /// setters.
        /// </summary>
        public void Masse_PGRefresh()
        {
            if (OnPropertyGridViewRefresh != null)
                OnPropertyGridViewRefresh();
        }

		private void AddPropertyCommands()
		{
			m_prodmasse.AddPropertyCommands();
			m_verlmasse.AddPropertyCommands();
		}

		private void SetVisibility()
		{
			m_prodmasse.SetVisibility(true);
			m_verlmasse.SetVisibility(false);
		}

		#region NOI-Properties

        /// <summary>
        /// The angle range for the converter runs from -π/2 to π in steps of π/2.
        /// </summary>
        [PropertyMinMaxAngle(MinAngleValueAtt = -Math.PI / 2.0, MaxAngleValueAtt = Math.PI, StepAngleValueAtt = Math.PI / 2.0)]
        [Browsable(true)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_GEOM_SPANNRICHTUNG",
                               DescriptionId = "IDS_GEOM_SPANNRICHTUNG_DESC", CategoryOrder = 1)]
        [PropertyOrder(0)]
        [PropertyGrResourcesType(Dormebex.Interfaces.GrResourcesType.StatusLeiste | Dormebex.Interfaces.GrResourcesType.SPRListe)]
        [TypeConverter(typeof(Converter_MinMaxAngle))]
		public double Spannrichtung 
		{ 
			get 
			{ 
				return m_spannrichtung; 
			} 
			set 
			{
                m_spannrichtung = value;

                // Sends two SetMasse requests, first for the production and then for the loading
                // Masse. Both carry the current Blickrichtung, not the new angle.
                if (SetMasse != null && DialogUpdate)
                {
                    SetMasseEventArgs e = new SetMasseEventArgs(m_blickrichtung, MasseType.NP_Produktionsmasse);
                    SetMasse(this, e);

                    SetMasseEventArgs e2 = new SetMasseEventArgs(m_blickrichtung, MasseType.NP_Verlademasse);
                    SetMasse(this, e2);
                }

                if (OnPropertyGridViewRefresh != null && DialogUpdate)
                    OnPropertyGridViewRefresh();

                // Runs regardless of DialogUpdate, so PM recomputes its draw points on every
                // assignment, including programmatic ones.
                PM.SetDrawPoints();

                if (UpdateModifiedNOIObject != null && DialogUpdate)
                {
                    UpdateModifiedNOIObjectEventArgs e = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_None);
                    UpdateModifiedNOIObject(this, e);
                }
			}
        }

        [Browsable(true)]
        [GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_GEOM_BLICKRICHTUNG",
                              DescriptionId = "IDS_GEOM_BLICKRICHTUNG_DESC", CategoryOrder = 1)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertyOrder(1)]
        [TypeConverter(typeof(Converter_Blickrichtung))]
        [PropertyGrResourcesType(Dormebex.Interfaces.GrResourcesType.StatusLeiste
            | Dormebex.Interfaces.GrResourcesType.SPRListe
            | Dormebex.Interfaces.GrResourcesType.ContextMenuOnPG)]
        public Blickrichtung Blickrichtung
        {
            get
            {
                return m_blickrichtung;
            }
            set
            {
                m_blickrichtung = value;

                if (SetMasse != null && DialogUpdate)
                {
                    // A single request with NP_Masse covers the view-direction change, unlike
                    // Spannrichtung's two typed requests.
                    SetMasseEventArgs e = new SetMasseEventArgs(m_blickrichtung, MasseType.NP_Masse);
                    SetMasse(this, e);
                }

                if(OnPropertyGridViewRefresh != null && DialogUpdate)
                    OnPropertyGridViewRefresh();

                // Both Masse objects take the new direction even when DialogUpdate is false, so
                // they never lag behind m_blickrichtung.
                PM.SetMasseBlickrichtung(m_blickrichtung);
                VM.SetMasseBlickrichtung(m_blickrichtung);


                if (UpdateModifiedNOIObject != null && DialogUpdate)
                {
                    UpdateModifiedNOIObjectEventArgs e = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_None);
                    UpdateModifiedNOIObject(this, e);
                }
            }
        }

		[Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertyOrder(2)]
        [GlobalizedProperty(CategoryId = "IDS_VAL_ATTRIB", DisplayNameId = "IDS_PROD_PM",
                                DescriptionId = "IDS_PROD_PM_DESC", CategoryOrder = 2)]
		public Masse PM 
		{ 
			// Returns the Masse created in the constructor with type NP_Produktionsmasse. VM
			// likewise returns the one with NP_Verlademasse.
			get 
			{ 
				return m_prodmasse; 
			} 
			set 
			{ 
				m_prodmasse = value; 
			}
		}

        [GlobalizedProperty(CategoryId = "IDS_VAL_ATTRIB", DisplayNameId = "IDS_PROD_VM",
                                DescriptionId = "IDS_PROD_VM_DESC", CategoryOrder = 2)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertyOrder(3)]
		public Masse VM 
		{ 
			get 
			{ 
				return m_verlmasse; 
			} 
			set 
			{ 
				m_verlmasse = value; 
			}
		}
		#endregion

		#region AddBtnForProperty
		/// <summary>
		/// Adds the editor buttons for both direction properties. The numbers are button
		/// identifiers, and 12 and 9 are used on both editors with the same localized captions.
		/// Each button is bound to one of the handlers below.
		/// </summary>
		private void AddBtnForProperty()
		{
            PropertyCommands.Add(new PropertyCommand("Blickrichtung", true, false));
            UITypeEditorExCommand uitec_cpBR = new UITypeEditorExCommand("Blickrichtung");
			uitec_cpBR.AddButton(12, new Property_Edit(this.Blickrichtung_RichtungUmdrehen), ModeliererStringTbl.GetString("IDS_MASSE_RICHT_UMDREH"));
			uitec_cpBR.AddButton(11, new Property_Edit(this.Blickrichtung_3PointsInput), ModeliererStringTbl.GetString("IDS_MASSE_EING_3PUNKT"));
			uitec_cpBR.AddButton(10, new Property_Edit(this.Blickrichtung_CenterPointInput), ModeliererStringTbl.GetString("IDS_MASSE_EING_MITT_PUNKT"));
			uitec_cpBR.AddButton(9, new Property_Edit(this.Blickrichtung_AngleInput), ModeliererStringTbl.GetString("IDS_MASSE_WINKEL_EING_GRUND"));
			UITypeEditorExCommands.Add(uitec_cpBR);

            PropertyCommands.Add(new PropertyCommand("Spannrichtung", true, false));
            UITypeEditorExCommand uitec_sr = new UITypeEditorExCommand("Spannrichtung");
			uitec_sr.AddButton(12, new Property_Edit(this.Spannrichtung_RichtungUmdrehen), ModeliererStringTbl.GetString("IDS_MASSE_RICHT_UMDREH"));
			uitec_sr.AddButton(13, new Property_Edit(this.Spannrichtung_2PointsInput), ModeliererStringTbl.GetString("IDS_GEOM_EING_2PUNKT"));
			uitec_sr.AddButton(9, new Property_Edit(this.Spannrichtung_AngleInput), ModeliererStringTbl.GetString("IDS_MASSE_WINKEL_EING_GRUND"));
			uitec_sr.AddButton(1, new Property_Edit(this.Attribut_Change_SR1), ModeliererStringTbl.GetString("IDS_GEOM_SPANNRICHTUNG"));
            UITypeEditorExCommands.Add(uitec_sr);
        }


		/// <summary>
		/// The input-function handlers pass their own method name as the identifier of the input
		/// mode, together with NP_Masse, and do nothing when no handler is attached.
		/// </summary>
		private void Blickrichtung_AngleInput(object sender, Property_Edit_EventArgs e)
		{
			if (StartInputFunction != null)
			{
				StartInputFunctionEventArgs eIP = new StartInputFunctionEventArgs("Blickrichtung_AngleInput",
                    MasseType.NP_Masse);
				StartInputFunction(this, eIP);
			}
		}

		private void Blickrichtung_CenterPointInput(object sender, Property_Edit_EventArgs e)
		{
			if (StartInputFunction != null)
			{
				StartInputFunctionEventArgs eIP = new StartInputFunctionEventArgs("Blickrichtung_CenterPointInput",
					MasseType.NP_Masse);
				StartInputFunction(this, eIP);
			}
		}

		private void Blickrichtung_3PointsInput(object sender, Property_Edit_EventArgs e)
		{
			if (StartInputFunction != null)
			{
				StartInputFunctionEventArgs eIP = new StartInputFunctionEventArgs("Blickrichtung_3PointsInput",
					MasseType.NP_Masse);
				StartInputFunction(this, eIP);
			}
		}

		/// <summary>
		/// Negates every vector component, so (1, 0, 0) becomes (-1, 0, 0). Assigning through the
		/// property afterwards reruns the full setter chain: SetMasse, grid refresh, the Masse
		/// direction update and the modification notice.
		/// </summary>
		private void Blickrichtung_RichtungUmdrehen(object sender, Property_Edit_EventArgs e)
		{
			double dx = 0;
			double dy = 0;
			double dz = 0;

			m_blickrichtung.GetVector(ref dx, ref dy, ref dz);
			m_blickrichtung.SetVector(-dx, -dy, -dz);

            Blickrichtung = m_blickrichtung;
		}

		private void Spannrichtung_AngleInput(object sender, Property_Edit_EventArgs e)
		{
			if (StartInputFunction != null)
			{
				StartInputFunctionEventArgs eIP = new StartInputFunctionEventArgs("Spannrichtung_AngleInput",
					MasseType.NP_Masse);
				StartInputFunction(this, eIP);
            }
        }

		private void Spannrichtung_2PointsInput(object sender, Property_Edit_EventArgs e)
		{
			if (StartInputFunction != null)
			{
				StartInputFunctionEventArgs eIP = new StartInputFunctionEventArgs("Spannrichtung_2PointsInput",
					MasseType.NP_Masse);
				StartInputFunction(this, eIP);
			}
		}

		/// <summary>
		/// The exact cases are tested first, each within 1e-5 radians: 0 becomes π, ±π becomes 0,
		/// and ±π/2 changes sign. Other angles move by π towards the opposite side. For example,
		/// π/4 becomes 5π/4 and 3π/4 becomes -π/4.
		/// </summary>
		private void Spannrichtung_RichtungUmdrehen(object sender, Property_Edit_EventArgs e)
		{
            if (Math.Abs(m_spannrichtung) < 0.00001)
                m_spannrichtung = Math.PI;
            else if (Math.Abs(Math.Abs(m_spannrichtung) - Math.PI) < 0.00001)
				m_spannrichtung = 0;
            else if (Math.Abs(Math.Abs(m_spannrichtung) - Math.PI / 2.0) < 0.00001)
                m_spannrichtung = m_spannrichtung * -1.0;
            else if (Math.Abs(m_spannrichtung) < Math.PI / 2.0)
                m_spannrichtung = m_spannrichtung + Math.PI;
            else if (Math.Abs(m_spannrichtung) > Math.PI / 2.0)
                m_spannrichtung = m_spannrichtung - Math.PI;

			// Reassigning through the property, rather than leaving only the field changed,
			// triggers the SetMasse requests, the refresh and PM.SetDrawPoints.
			Spannrichtung = m_spannrichtung;
        }

		/// <summary>
		/// Unlike the other input handlers, this one passes the localized Spannrichtung caption
		/// instead of a method name.
		/// </summary>
		private void Attribut_Change_SR1(object sender, Property_Edit_EventArgs e)
		{
			if (StartInputFunction != null)
			{
				StartInputFunctionEventArgs eIP = new StartInputFunctionEventArgs(ModeliererStringTbl.GetString("IDS_GEOM_SPANNRICHTUNG"),
					MasseType.NP_Masse);
				StartInputFunction(this, eIP);
			}
		}
		#endregion
	}
}
