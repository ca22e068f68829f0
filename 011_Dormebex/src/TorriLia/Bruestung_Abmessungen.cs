/*
 * Holds the editable parameters of a property-grid object: dimensions, reinforcement values, a
 * material selection and a straight segment given by start point, end point, offsets, length and
 * angle. Setting a property stores the value, may show or hide other grid rows through
 * PropertyCommands, and raises PGDataChangedEvent; the Art and UK setters also raise
 * ChangeSvgFileEvent with a diagram name. The eight segment values overlap, so each geometry
 * setter calls a matching Update_ method that recomputes the dependent values from the one just
 * changed. Hosts read and write the whole segment at once through GetGeoParams and SetGeoParams.
 */
using System;
using System.ComponentModel;
using System.Drawing.Design;

using System.Xml.Serialization;
using System.Collections.Generic;

using Dormebex.NA_CommonData;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Commands;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.PropertyGrid.Attribut ;
using Dormebex.DordaVik.PG_Data;
using Dormebex.Delegates;

namespace Dormebex.NemAll_FemPlatte
{
	/// <summary>
	/// Raised without arguments after most setters store a value, so listeners must re-read
	/// whatever they need; the constructor, SetGeoParams, Actual_Material and Modify never raise
	/// it.
	/// </summary>
	public delegate void PGDataChangedDelegate ();
[GlobalizedType (BaseName = "FemPlatte_Brustung")]
public class Bruestung_Abmessungen : PG_BaseClass
	{
    /// <summary>
    /// Carries a diagram name chosen from the current Art and UK; the names sent are
    /// Bruestung_AufT, Bruestung_AufNT, Bruestung_UK and Bruestung_OU.
    /// </summary>
    public delegate void ChangeSvgFileDelegate(object sender, string svg_file);

		/// <summary>
		/// Controls only which grid rows are visible; see Modify.
		/// </summary>
		private bool				m_modify;
		/// <summary>
		/// Index into the shared material collection, or -1 after an out-of-range assignment
		/// through Actual_Material.
		/// </summary>
		private int					m_actual_material;
		private NA_FP_Bruestung_Art_Enum m_art;
		private double				m_bo;
		private double				m_d0;
		private double				m_bm;
		private double				m_d1;
		private double				m_lt;
		private double				m_lb;
		private double				m_oben;
		private double				m_unten;
		private bool				m_uk;
		/// <summary>
		/// The Update_ methods keep m_deltaX and m_deltaY equal to end point minus start point.
		/// </summary>
		private double				m_frompointX;
		private double				m_frompointY;
		private double				m_topointX;
		private double				m_topointY;
		/// <summary>
		/// Euclidean length of the offset vector (m_deltaX, m_deltaY).
		/// </summary>
		private double				m_lange;
		private double				m_deltaX;
		private double				m_deltaY;
		/// <summary>
		/// Direction in degrees; values derived from Atan2 lie between -180 and 180, but the Winkel
		/// setter stores any value.
		/// </summary>
		private double				m_winkel;

    /// <summary>
    /// Both events are raised only after the new value has been stored, so handlers see the updated
    /// state.
    /// </summary>
    public event ChangeSvgFileDelegate ChangeSvgFileEvent;
    public event PGDataChangedDelegate PGDataChangedEvent;

    /// <summary>
    /// Writes defaults straight into the fields, bypassing the setters, so no event fires and no
    /// visibility logic runs; the row flags registered below are therefore given by hand.
    /// </summary>
    public Bruestung_Abmessungen ()
		{
      m_art = NA_FP_Bruestung_Art_Enum.Tragent;
      m_uk = false;
      m_bo = 200.0;
      m_d0 = 1000.0;
      m_bm = 200.0;
      m_d1 = 800.0;
      m_lt = 0.3;
      m_lb = 1.0;
      m_oben = 40.0;
      m_unten = 40.0;
      m_frompointX = 0.0;
      m_frompointY = 0.0;
      m_topointX = 0.0;
      m_topointY = 0.0;
      m_lange = 0.0;
      m_deltaX = 0.0;
      m_deltaY = 0.0;
      m_winkel = 0.0;
			// Ties the D1 validation entry to 0 and the current D0; the D0 setter rebuilds this
			// entry whenever D0 changes.
			PropertyValidationCommands.Add(new	PropertyValidationCommand("D1", 0, m_d0));
			// Adds an extra editor button to the MaterialList row that calls StartMaterialTable.
			UITypeEditorExCommand uit = new UITypeEditorExCommand("MaterialList");
			uit.AddButton(3, this.StartMaterialTable);
			UITypeEditorExCommands.Add(uit);
			// Every row that Art, UK or Modify later toggles is registered here, because those
			// setters look entries up as PropertyCommands[name]. The first flag matches what the
			// Tragent branch of Art sets for the dimension rows and what Modify = false sets for
			// the geometry rows.
			PropertyCommands.Add(new PropertyCommand("Art"		,true, false));
			PropertyCommands.Add(new PropertyCommand("UK"		,false,false));
			PropertyCommands.Add(new PropertyCommand("Bo"		,true, false));
			PropertyCommands.Add(new PropertyCommand("D0"		,false,false));
			PropertyCommands.Add(new PropertyCommand("Bm"		,true, false));
			PropertyCommands.Add(new PropertyCommand("D1"		,true, false));
			PropertyCommands.Add(new PropertyCommand("Lt"		,true, false));
			PropertyCommands.Add(new PropertyCommand("Lb"		,true, false));
			PropertyCommands.Add(new PropertyCommand("Oben"	,true, false));
			PropertyCommands.Add(new PropertyCommand("Unten"	,true, false));
			PropertyCommands.Add(new PropertyCommand("AnfPunktX",false,false));
			PropertyCommands.Add(new PropertyCommand("AnfPunktY",false,false));
			PropertyCommands.Add(new PropertyCommand("EndPunktX",false,false));
			PropertyCommands.Add(new PropertyCommand("EndPunktY",false,false));
			PropertyCommands.Add(new PropertyCommand("Lange"	,false,false));
			PropertyCommands.Add(new PropertyCommand("DeltaX"	,false,false));
			PropertyCommands.Add(new PropertyCommand("DeltaY"	,false,false));
			PropertyCommands.Add(new PropertyCommand("Winkel"	,false,false));
		}
	
		private void StartMaterialTable(object sender, System.EventArgs e)
		{		
		}
		/// <summary>
		/// Copies the eight segment fields out through ref parameters without recomputing, so the
		/// values are only as consistent as the last update left them.
		/// </summary>
		public void GetGeoParams (ref double x1, ref double y1, ref double x2, ref double y2, ref double dx, ref double dy, ref double l, ref double alfa)
		{
			x1		= m_frompointX;
			y1		= m_frompointY;
			x2		= m_topointX;
			y2		= m_topointY;
			dx		= m_deltaX;
			dy		= m_deltaY;
			l		= m_lange;
			alfa	= m_winkel;
		}
		/// <summary>
		/// Writes all eight values straight into the fields with no consistency check, so the
		/// caller must pass offsets, length and angle that match the two points. Each property
		/// assignment after that finds its field already equal to the value, so the setter's change
		/// check fails and nothing is recomputed or raised.
		/// </summary>
		public void SetGeoParams (double x1, double y1, double x2, double y2, double dx, double dy, double l, double alfa)
		{
			m_frompointX = x1;
			m_frompointY = y1;
			m_topointX = x2;
			m_topointY = y2;
			m_deltaX = dx;
			m_deltaY = dy;
			m_lange = l;
			m_winkel = alfa;
			AnfPunktX = m_frompointX;
			AnfPunktY = m_frompointY;
			EndPunktX = m_topointX;
			EndPunktY = m_topointY;
			DeltaX = m_deltaX;
			DeltaY = m_deltaY;
			Lange = m_lange;
			Winkel = m_winkel;
		}
		/// <summary>
		/// Recomputes what depends on a changed start X: the X offset from the two points, then
		/// angle and length from both offsets. Example: start (0,0), end (3000,4000) gives DeltaX
		/// 3000, length 5000 and angle about 53.13 degrees.
		/// </summary>
		public void Update_X1_Changed ()
		{
			m_deltaX = m_topointX - m_frompointX;
			// Atan2(0, 0) returns 0, so a zero-length segment gets angle 0 rather than an error.
			m_winkel = Math.Atan2(m_deltaY, m_deltaX)*180.0/Math.PI;
			m_lange = Math.Sqrt(m_deltaX*m_deltaX + m_deltaY*m_deltaY);
			// These assignments pass fields that already hold the new values, so each setter's
			// change check fails and no further update or event is started.
			DeltaX = m_deltaX;
			Lange = m_lange;
			Winkel = m_winkel;
		}
		/// <summary>
		/// Same computation as Update_X1_Changed, because the X offset depends on both X values in
		/// the same way.
		/// </summary>
		public void Update_X2_Changed ()
		{
			m_deltaX = m_topointX - m_frompointX;
			m_winkel = Math.Atan2(m_deltaY, m_deltaX)*180.0/Math.PI;
			m_lange = Math.Sqrt(m_deltaX*m_deltaX + m_deltaY*m_deltaY);
			DeltaX = m_deltaX;
			Lange = m_lange;
			Winkel = m_winkel;
		}
		/// <summary>
		/// Y counterpart of Update_X1_Changed: derives the Y offset from the points, then angle and
		/// length from both offsets.
		/// </summary>
		public void Update_Y1_Changed ()
		{
			m_deltaY = m_topointY - m_frompointY;
			m_winkel = Math.Atan2(m_deltaY, m_deltaX)*180.0/Math.PI;
			m_lange = Math.Sqrt(m_deltaX*m_deltaX + m_deltaY*m_deltaY);
			DeltaY = m_deltaY;
			Lange = m_lange;
			Winkel = m_winkel;
		}
		/// <summary>
		/// Same computation as Update_Y1_Changed.
		/// </summary>
		public void Update_Y2_Changed ()
		{
			m_deltaY = m_topointY - m_frompointY;
			m_winkel = Math.Atan2(m_deltaY, m_deltaX)*180.0/Math.PI;
			m_lange = Math.Sqrt(m_deltaX*m_deltaX + m_deltaY*m_deltaY);
			DeltaY = m_deltaY;
			Lange = m_lange;
			Winkel = m_winkel;
		}
		/// <summary>
		/// Keeps the start point fixed and moves the end point to match the new X offset, then
		/// recomputes angle and length. Example: start X 100 and DeltaX 400 put the end X at 500.
		/// </summary>
		public void Update_DX_Changed ()
		{
			m_topointX = m_frompointX + m_deltaX;
			m_winkel = Math.Atan2(m_deltaY, m_deltaX)*180.0/Math.PI;
			m_lange = Math.Sqrt(m_deltaX*m_deltaX + m_deltaY*m_deltaY);
			EndPunktX = m_topointX;
			Lange = m_lange;
			Winkel = m_winkel;
		}
		/// <summary>
		/// Y counterpart of Update_DX_Changed: the end Y follows the new Y offset from the fixed
		/// start Y.
		/// </summary>
		public void Update_DY_Changed ()
		{
			m_topointY = m_frompointY + m_deltaY;
			m_winkel = Math.Atan2(m_deltaY, m_deltaX)*180.0/Math.PI;
			m_lange = Math.Sqrt(m_deltaX*m_deltaX + m_deltaY*m_deltaY);
			EndPunktY = m_topointY;
			Lange = m_lange;
			Winkel = m_winkel;
		}
		/// <summary>
		/// Keeps the start point and places the end point from length and angle, converting the
		/// stored degrees to radians. Example: start (0,0), length 5000, angle 90 gives an end of
		/// about (0,5000); the offsets are then taken from the new points, so rounding from Cos and
		/// Sin carries into them.
		/// </summary>
		public void Update_AlfaL_Changed ()
		{
			m_topointX = m_frompointX + m_lange * Math.Cos(m_winkel * Math.PI/(double)180.0);
      m_topointY = m_frompointY + m_lange * Math.Sin(m_winkel * Math.PI / 180.0);
			m_deltaX = m_topointX - m_frompointX;
			m_deltaY = m_topointY - m_frompointY;
			EndPunktX = m_topointX;
			EndPunktY = m_topointY;
			DeltaX = m_deltaX;
			DeltaY = m_deltaY;
		}

    [Browsable(true)]
    [TypeConverter(typeof(NA_FP_Material_List_Name_Converter))]
    [PropertyOrder(1)]
    [Category("Brustung_Eigensch")]
    [GlobalizedProperty(DisplayNameId = "Brustung_Material", DescriptionId = "Brustung_Material_Desc", CategoryId = "Brustung_Eigensch", CategoryOrder = 1)]
    public string MaterialList
		{
      // Reads the entry at Actual_Material in the shared material collection and shows its name,
      // or an empty string when that entry is null.
      get
      {
        var material = (Console)((Material_Data)CommonData.Material_Collection).collection[m_actual_material];

        return material != null ? material.Name : String.Empty;
      }
      set
      {
        // Maps the chosen name back to an index; Actual_Material turns any index outside the
        // collection into -1.
        Actual_Material = ((Material_Data)CommonData.Material_Collection).GetMaterialIndex(value);
        // fire event
        if (PGDataChangedEvent != null)
          PGDataChangedEvent();
      }
    }
    [PropertyOrder(2)]
    [Category("Brustung_Eigensch")]
    [GlobalizedProperty(DisplayNameId = "Brustung_Art", DescriptionId = "Brustung_Art_Desc", CategoryId = "Brustung_Eigensch", CategoryOrder = 1)]
    [Browsable(true)]
    public NA_FP_Bruestung_Art_Enum Art
    {
      get { return m_art; }
      // Stores the type, shows only the dimension rows that belong to it and asks listeners to
      // switch the diagram. An enum value with no case leaves visibility unchanged and sends no
      // diagram name, but PGDataChangedEvent still fires.
      set
      {
        m_art = value;
        switch (m_art)
        {
          case NA_FP_Bruestung_Art_Enum.Tragent:
            PropertyCommands["UK"].Visible = false;
            PropertyCommands["Bo"].Visible = true;
            PropertyCommands["D0"].Visible = false;
            PropertyCommands["Bm"].Visible = true;
            PropertyCommands["D1"].Visible = true;
            PropertyCommands["Lt"].Visible = true;
            PropertyCommands["Lb"].Visible = true;
            PropertyCommands["Oben"].Visible = true;
            PropertyCommands["Unten"].Visible = true;

            if (ChangeSvgFileEvent != null)
              ChangeSvgFileEvent(this, "Bruestung_AufT");
            break;

          case NA_FP_Bruestung_Art_Enum.Aufgesetzt:
            PropertyCommands["UK"].Visible = false;
            PropertyCommands["Bo"].Visible = true;
            PropertyCommands["D0"].Visible = false;
            PropertyCommands["Bm"].Visible = false;
            PropertyCommands["D1"].Visible = true;
            PropertyCommands["Lt"].Visible = false;
            PropertyCommands["Lb"].Visible = false;
            PropertyCommands["Oben"].Visible = false;
            PropertyCommands["Unten"].Visible = false;

            if (ChangeSvgFileEvent != null)
              ChangeSvgFileEvent(this, "Bruestung_AufNT");
            break;

          // For this type, D1 visibility and the diagram also depend on UK, using the same rule as
          // the UK setter.
          case NA_FP_Bruestung_Art_Enum.Vorgehangt:
            PropertyCommands["UK"].Visible = true;
            PropertyCommands["Bo"].Visible = true;
            PropertyCommands["D0"].Visible = true;
            PropertyCommands["Bm"].Visible = false;
            if (UK)
            {
              PropertyCommands["D1"].Visible = false;
            }
            else
            {
              PropertyCommands["D1"].Visible = true;
            }
            PropertyCommands["Lt"].Visible = false;
            PropertyCommands["Lb"].Visible = false;
            PropertyCommands["Oben"].Visible = false;
            PropertyCommands["Unten"].Visible = false;

            if (ChangeSvgFileEvent != null)
            {
              if (UK)
              {
                ChangeSvgFileEvent(this, "Bruestung_UK");
              }
              else
              {
                ChangeSvgFileEvent(this, "Bruestung_OU");
              }
            }
            break;
        }
        // fire event
        if (PGDataChangedEvent != null)
          PGDataChangedEvent();
      }
    }
    [PropertySvg(SvgId = "AG01", SvgEditable = true)]
    [Browsable(true)]
    [TypeConverter(typeof(Converter_Dimension))]
    [PropertyOrder(3)]
    [Category("Brustung_Eigensch")]
    [GlobalizedProperty(DisplayNameId = "Brustung_D0", DescriptionId = "Brustung_D0_Desc", CategoryId = "Brustung_Eigensch", CategoryOrder = 1)]
    public double D0
    {
      get { return m_d0; }
      // Replaces D1's validation entry so it follows the new D0; the old entry is removed first so
      // the entry for D1 is not added twice.
      set
      {
        m_d0 = value;
        PropertyValidationCommands.Remove(PropertyValidationCommands["D1"]);
        PropertyValidationCommands.Add(new PropertyValidationCommand("D1", 0, m_d0));
        // fire event
        if (PGDataChangedEvent != null)
          PGDataChangedEvent();
      }
    }
    [Browsable(true)]
    [TypeConverter(typeof(Converter_Dimension))]
    [PropertySvg(SvgId = "AG03", SvgEditable = true)]
    [PropertyOrder(4)]
    [Category("Brustung_Eigensch")]
    [GlobalizedProperty(DisplayNameId = "Brustung_Bo", DescriptionId = "Brustung_Bo_Desc", CategoryId = "Brustung_Eigensch", CategoryOrder = 1)]
    public double Bo
    {
      get { return m_bo; }
      set
      {
        m_bo = value;
        // fire event
        if (PGDataChangedEvent != null)
          PGDataChangedEvent();
      }
    }
    [Category("Brustung_Eigensch")]
    [GlobalizedProperty(DisplayNameId = "Brustung_UK", DescriptionId = "Brustung_UK_Desc", CategoryId = "Brustung_Eigensch", CategoryOrder = 1)]
    [Browsable(true)]
    [TypeConverter(typeof(Converter_CheckBox))]
    [PropertyOrder(5)]
    [Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
    public bool UK
    {
      get { return m_uk; }
      // Hides D1 when UK is true and picks the matching diagram. This runs whatever Art currently
      // is, whereas the Art setter applies the rule only for Vorgehangt.
      set
      {
        m_uk = value;
        if (m_uk)
        {
          PropertyCommands["D1"].Visible = false;
        }
        else
        {
          PropertyCommands["D1"].Visible = true;
        }

        if (ChangeSvgFileEvent != null)
        {
          if (m_uk)
          {
            ChangeSvgFileEvent(this, "Bruestung_UK");
          }
          else
          {
            ChangeSvgFileEvent(this, "Bruestung_OU");
          }
        }

        // fire event
        if (PGDataChangedEvent != null)
          PGDataChangedEvent();
      }
    }
    [Browsable(true)]
    [TypeConverter(typeof(Converter_Dimension))]
    [PropertyOrder(6)]
    [Category("Brustung_Eigensch")]
    [GlobalizedProperty(DisplayNameId = "Brustung_D1", DescriptionId = "Brustung_D1_Desc", CategoryId = "Brustung_Eigensch", CategoryOrder = 1)]
    [PropertySvg(SvgId = "AG02", SvgEditable = true)]
    public double D1
    {
      get { return m_d1; }
      set
      {
        m_d1 = value;
        // fire event
        if (PGDataChangedEvent != null)
          PGDataChangedEvent();
      }
    }
    [Browsable(true)]
    [TypeConverter(typeof(Converter_Dimension))]
    [PropertyOrder(7)]
    [Category("Brustung_Eigensch")]
    [GlobalizedProperty(DisplayNameId = "Brustung_Bm", DescriptionId = "Brustung_Bm_Desc", CategoryId = "Brustung_Eigensch", CategoryOrder = 1)]
    public double Bm
    {
      get { return m_bm; }
      set
      {
        m_bm = value;
        // fire event
        if (PGDataChangedEvent != null)
          PGDataChangedEvent();
      }
    }
    [Category("Brustung_Eigensch")]
    [GlobalizedProperty(DisplayNameId = "Brustung_Lt", DescriptionId = "Brustung_Lt_Desc", CategoryId = "Brustung_Eigensch", CategoryOrder = 1)]
    [Browsable(true)]
    [PropertyOrder(8)]
    public double Lt
    {
      get { return m_lt; }
      set
      {
        m_lt = value;
        // fire event
        if (PGDataChangedEvent != null)
          PGDataChangedEvent();
      }
    }
    [PropertyOrder(9)]
    [Category("Brustung_Eigensch")]
    [GlobalizedProperty(DisplayNameId = "Brustung_Lb", DescriptionId = "Brustung_Lb_Desc", CategoryId = "Brustung_Eigensch", CategoryOrder = 1)]
    [Browsable(true)]
    public double Lb
    {
      get { return m_lb; }
      set
      {
        m_lb = value;
        // fire event
        if (PGDataChangedEvent != null)
          PGDataChangedEvent();
      }
    }
    [Browsable(true)]
    [PropertyOrder(1)]
    [Category("Brustung_Bewehr")]
    [GlobalizedProperty(DisplayNameId = "Brustung_Oben", DescriptionId = "Brustung_Oben_Desc", CategoryId = "Brustung_Bewehr", CategoryOrder = 2)]
    [TypeConverter(typeof(Converter_Dimension))]
    public double Oben
    {
      get { return m_oben; }
      set
      {
        m_oben = value;
        // fire event
        if (PGDataChangedEvent != null)
          PGDataChangedEvent();
      }
    }
    [PropertyOrder(2)]
    [Category("Brustung_Bewehr")]
    [GlobalizedProperty(DisplayNameId = "Brustung_Unten", DescriptionId = "Brustung_Unten_Desc", CategoryId = "Brustung_Bewehr", CategoryOrder = 2)]
    [Browsable(true)]
    [TypeConverter(typeof(Converter_Dimension))]
    public double Unten
    {
      get { return m_unten; }
      set
      {
        m_unten = value;
        // fire event
        if (PGDataChangedEvent != null)
          PGDataChangedEvent();
      }
    }
    [PropertyOrder(1)]
    [Category("Brustung_Geom")]
    [GlobalizedProperty(DisplayNameId = "Brustung_AnfPunktX", DescriptionId = "Brustung_AnfPunktX_Desc", CategoryId = "Brustung_Geom", CategoryOrder = 3)]
    [Browsable(true)]
    [TypeConverter(typeof(Converter_Dimension))]
    public double AnfPunktX
    {
      get { return m_frompointX; }
      set
      {
        // Accepts the value only if it really differs and would not collapse the segment: the new
        // start X must stay more than 1.0 from the end X unless the Y offset alone exceeds 1.0.
        // Example: end X 1000 and DeltaY 0 reject 999.5 but accept 998; with DeltaY 50, 999.5 is
        // accepted. A rejected value is dropped silently, with no event.
        if (Math.Abs(m_frompointX - value) > 0.00001
          && (Math.Abs(m_topointX - value) > 1.0 || Math.Abs(m_deltaY) > 1.0))
        {
          m_frompointX = value;
          Update_X1_Changed();
          // fire event
          if (PGDataChangedEvent != null)
            PGDataChangedEvent();
        }
      }
    }
    [PropertyOrder(2)]
    [Category("Brustung_Geom")]
    [GlobalizedProperty(DisplayNameId = "Brustung_AnfPunktY", DescriptionId = "Brustung_AnfPunktY_Desc", CategoryId = "Brustung_Geom", CategoryOrder = 3)]
    [Browsable(true)]
    [TypeConverter(typeof(Converter_Dimension))]
    public double AnfPunktY
    {
      get { return m_frompointY; }
      set
      {
        // Same rule as AnfPunktX with the axes swapped: the new start Y must stay more than 1.0
        // from the end Y unless the X offset exceeds 1.0.
        if (Math.Abs(m_frompointY - value) > 0.00001
          && (Math.Abs(m_topointY - value) > 1.0 || Math.Abs(m_deltaX) > 1.0))
        {
          m_frompointY = value;
          Update_Y1_Changed();
          // fire event
          if (PGDataChangedEvent != null)
            PGDataChangedEvent();
        }
      }
    }
    [PropertyOrder(3)]
    [Category("Brustung_Geom")]
    [GlobalizedProperty(DisplayNameId = "Brustung_EndPunktX", DescriptionId = "Brustung_EndPunktX_Desc", CategoryId = "Brustung_Geom", CategoryOrder = 3)]
    [Browsable(true)]
    [TypeConverter(typeof(Converter_Dimension))]
    public double EndPunktX
    {
      get { return m_topointX; }
      set
      {
        // Applies the AnfPunktX rule to the end point: the new end X must be more than 1.0 from
        // the start X unless the Y offset exceeds 1.0.
        if (Math.Abs(m_topointX - value) > 0.00001
          && (Math.Abs(value - m_frompointX) > 1.0 || Math.Abs(m_deltaY) > 1.0))
        {
          m_topointX = value;
          Update_X2_Changed();
          // fire event
          if (PGDataChangedEvent != null)
            PGDataChangedEvent();
        }
      }
    }
    [PropertyOrder(4)]
    [Category("Brustung_Geom")]
    [GlobalizedProperty(DisplayNameId = "Brustung_EndPunktY", DescriptionId = "Brustung_EndPunktY_Desc", CategoryId = "Brustung_Geom", CategoryOrder = 3)]
    [Browsable(true)]
    [TypeConverter(typeof(Converter_Dimension))]
    public double EndPunktY
    {
      get { return m_topointY; }
      set
      {
        // Same rule for the end Y, tested against the start Y and the X offset.
        if (Math.Abs(m_topointY - value) > 0.00001
          && (Math.Abs(value - m_frompointY) > 1.0 || Math.Abs(m_deltaX) > 1.0))
        {
          m_topointY = value;
          Update_Y2_Changed();
          // fire event
          if (PGDataChangedEvent != null)
            PGDataChangedEvent();
        }
      }
    }
    [PropertyOrder(5)]
    [Category("Brustung_Geom")]
    [GlobalizedProperty(DisplayNameId = "Brustung_Lange", DescriptionId = "Brustung_Lange_Desc", CategoryId = "Brustung_Geom", CategoryOrder = 3)]
    [Browsable(true)]
    [TypeConverter(typeof(Converter_Dimension))]
    public double Lange
    {
      get { return m_lange; }
      set
      {
        // Takes only lengths above 1.0; the start point and angle stay, and Update_AlfaL_Changed
        // moves the end point along the current direction.
        if (Math.Abs(m_lange - value)> 0.00001 && value > 1.0)
        {
          m_lange = value;
          Update_AlfaL_Changed();
          // fire event
          if (PGDataChangedEvent != null)
            PGDataChangedEvent();
        }
      }
    }
    [PropertyOrder(6)]
    [Browsable(true)]
    [TypeConverter(typeof(Converter_Dimension))]
    [GlobalizedProperty(DisplayNameId = "Brustung_DeltaX", DescriptionId = "Brustung_DeltaX_Desc", CategoryId = "Brustung_Geom", CategoryOrder = 3)]
    [Category("Brustung_Geom")]
    public double DeltaX
    {
      get { return m_deltaX; }
      set
      {
        // Rejects an X offset that, together with the stored Y offset, would leave both offsets at
        // 1.0 or less in size. Example: with DeltaY 0, 0.5 is rejected and -2 accepted.
        if (Math.Abs(m_deltaX - value)> 0.00001 
          && (Math.Abs(value)> 1.0 || Math.Abs(m_deltaY) > 1.0))
        {
          m_deltaX = value;
          Update_DX_Changed();
					// fire event
					if (PGDataChangedEvent != null)
						PGDataChangedEvent();
        }
      }
    }
    [PropertyOrder(7)]
    [Browsable(true)]
    [TypeConverter(typeof(Converter_Dimension))]
    [GlobalizedProperty(DisplayNameId = "Brustung_DeltaY", DescriptionId = "Brustung_DeltaY_Desc", CategoryId = "Brustung_Geom", CategoryOrder = 3)]
    [Category("Brustung_Geom")]
    public double DeltaY
    {
      get { return m_deltaY; }
      set
      {
        // Same rule with the axes swapped: the new Y offset or the stored X offset must exceed 1.0
        // in size.
        if (Math.Abs(m_deltaY - value) > 0.00001
          && (Math.Abs(value) > 1.0 || Math.Abs(m_deltaX) > 1.0))
        {
          m_deltaY = value;
          Update_DY_Changed();
					// fire event
					if (PGDataChangedEvent != null)
						PGDataChangedEvent();
        }
      }
    }
    [PropertyOrder(8)]
    [Category("Brustung_Geom")]
    [GlobalizedProperty(DisplayNameId = "Brustung_Winkel", DescriptionId = "Brustung_Winkel_Desc", CategoryId = "Brustung_Geom", CategoryOrder = 3)]
    [Browsable(true)]
    [TypeConverter(typeof(Converter_Dimension))]
    public double Winkel
    {
      get { return m_winkel; }
      set
      {
        // Any changed angle is taken, with no range check; since Update_AlfaL_Changed uses Cos and
        // Sin, 370 places the end point as 10 would, though the field keeps 370.
        if (Math.Abs(m_winkel - value) > 0.00001)
        {
          m_winkel = value;
          Update_AlfaL_Changed();
					// fire event
					if (PGDataChangedEvent != null)
						PGDataChangedEvent();
        }
      }
    }
    [Browsable(false)]
    public int Actual_Material
    {
      get { return m_actual_material; }
      set
      {
        // Example: with three materials, 2 is stored, while 3 or -5 becomes -1.
        if (value >= 0 && value < CommonData.Material_Collection.collection.Count)
        {
          m_actual_material = value;
        }
        else
        {
          m_actual_material = -1;
        }
      }
    }
    /// <summary>
    /// XmlIgnore keeps this flag out of XML serialization; the setter only shows or hides the eight
    /// geometry rows and raises no PGDataChangedEvent.
    /// </summary>
    [XmlIgnore]
    [Browsable(false)]
    public bool Modify
    {
      get { return m_modify; }
      set
      {
        m_modify = value;
        if (m_modify)
        {
          PropertyCommands["AnfPunktX"].Visible = true;
          PropertyCommands["AnfPunktY"].Visible = true;
          PropertyCommands["EndPunktX"].Visible = true;
          PropertyCommands["EndPunktY"].Visible = true;
          PropertyCommands["Lange"].Visible = true;
          PropertyCommands["DeltaX"].Visible = true;
          PropertyCommands["DeltaY"].Visible = true;
          PropertyCommands["Winkel"].Visible = true;
        }
        else
        {
          PropertyCommands["AnfPunktX"].Visible = false;
          PropertyCommands["AnfPunktY"].Visible = false;
          PropertyCommands["EndPunktX"].Visible = false;
          PropertyCommands["EndPunktY"].Visible = false;
          PropertyCommands["Lange"].Visible = false;
          PropertyCommands["DeltaX"].Visible = false;
          PropertyCommands["DeltaY"].Visible = false;
          PropertyCommands["Winkel"].Visible = false;
        }
      }
    }
  }
}
