/*
 * Holds the property-grid data for a column canal connection: column size, canal fixture, vertical
 * canal overlap, distances A to C, and canal count and direction. The setters for column width,
 * column length and canal count keep Distance_C at half of one column side. The overlap reads and
 * writes a static on PrefabConnection_Pages_CF_CF, so all items share one value. The constructor
 * fills defaults, registers one PropertyCommand for each grid property, attaches
 * ValueValidation_CF_C to three numeric properties, and hides the two custom fields. Each
 * validator keeps a reference to its item and checks a new value against the item's current type,
 * width or length, or the shared bar overlap.
 */
using Dormebex.FertigteileGUI.Input_Einbauteil;
using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using System;
using System.ComponentModel;
using System.Drawing.Design;
using System.Text;

namespace Dormebex.PrefabConnection.PG_Data
{
  [GlobalizedType(BaseName = "NP_PrefabConnection_StringTable", Properties_Sort = false)]
  public class PrefabConnection_Item_CF_C : PG_BaseClass
  {
    //Typ
    private string m_SelectedType;

    //Geometry
    private double m_ColumnWidth;
    /// <summary>
    /// Half of width or length becomes Distance_C. These two values also bound Distance_B and
    /// Distance_A in validation.
    /// </summary>
    private double m_ColumnLength;


    //Einbauteil
    private Input_Fixture m_CanalFixture;


    //Distances
    private double m_Canal_VertikalOverlap;
    /// <summary>
    /// In ValueValidation_CF_C, A is bounded by half the column length and B by half the width. C
    /// has no validator; the column and count setters recompute it.
    /// </summary>
    private double m_Distance_A;
    private double m_Distance_B;
    private double m_Distance_C;

    //CanalCount
    private eColumnCanalCount m_ColumnCanalCount;
    /// <summary>
    /// Both custom values are hidden by Set_Visibility and are only stored here.
    /// </summary>
    private int m_ColumnCanalCountCustom;

    //CanalDirection
    private eColumnCanalDirection m_ColumnCanalDirection;
    private int m_ColumnCanalDirectionCustom;


    //____________________________

    //Type
    [System.ComponentModel.Browsable(false)]
    public string SelectedTyp
    {
      get { return m_SelectedType; }
      set { m_SelectedType = value; }
    }


    [System.ComponentModel.Browsable(false)]
    public double ColumnWidth
    {
      get { return m_ColumnWidth; }
      set
      {
        // The new width is stored before the branch, so the comparisons use it. For any canal
        // count other than the two six-canal options, C becomes half the length, e.g. 250 for
        // length 500.
        m_ColumnWidth = value;
        // With six canals on the long side, C follows half the width only while the width exceeds
        // the length by more than 1E-6, e.g. width 600 and length 500 give 300. Otherwise C keeps
        // its previous value.
        if (m_ColumnCanalCount == eColumnCanalCount.Canals_6_long_Side)
        {
          if (m_ColumnWidth > m_ColumnLength + 1E-6)
            m_Distance_C = m_ColumnWidth / 2;
        }
        else
          if (m_ColumnCanalCount == eColumnCanalCount.Canals_6_short_Side)
          {
            // With six canals on the short side, width 400 and length 500 give C = 200. A width
            // not smaller than the length leaves C unchanged.
            if (m_ColumnWidth < m_ColumnLength - 1E-6)
              m_Distance_C = m_ColumnWidth / 2;
          }
          else
            m_Distance_C = m_ColumnLength / 2;
      }
    }



    [System.ComponentModel.Browsable(false)]
    public double ColumnLength
    {
      get { return m_ColumnLength; }
      set
      {
        m_ColumnLength = value;
        // Mirrors the ColumnWidth setter with the sides swapped. Long side takes length/2 only
        // when the length is larger, short side only when it is smaller, and every other count
        // takes length/2 unconditionally.
        if (m_ColumnCanalCount == eColumnCanalCount.Canals_6_long_Side)
        {
          if (m_ColumnLength > m_ColumnWidth + 1E-6)
            m_Distance_C = m_ColumnLength / 2;
        }
        else
          if (m_ColumnCanalCount == eColumnCanalCount.Canals_6_short_Side)
          {
            if (m_ColumnLength < m_ColumnWidth - 1E-6)
              m_Distance_C = m_ColumnLength / 2;
          }
          else
            m_Distance_C = m_ColumnLength / 2;
      }
    }



    [GlobalizedPropertyAttribute(CategoryId = "Item_CF_C.CanalGeometry",
                                 DisplayNameId = "Item_CF_C.CanalFixture",
                                 DescriptionId = "Item_CF_C.CanalFixture.Help",
                                 CategoryOrder = 1),
    PropertyOrder(0), ReadOnly(true),
    PropertySvg(SvgId = "CF_C1"),
    Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    public Input_Fixture CanalFixture
    {
      get { return m_CanalFixture; }
      set { m_CanalFixture = value; }
    }






    //Canal Distances

    [PropertyOrder(2), PropertySvg(SvgId = "CF_C2"),
    GlobalizedPropertyAttribute(CategoryId = "Item_CF_C.CanalGeometry",
                                DisplayNameId = "Item_CF_C.Canal_VertikalOverlap",
                                DescriptionId = "Item_CF_C.Canal_VertikalOverlap.Help",
                                CategoryOrder = 1),
    PropertyDecPlaces(DecimalPlaces = 3),
    TypeConverter(typeof(Converter_Dimension)),
    Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    public double Canal_VertikalOverlap
    {
      // Each read refreshes the field from the static, so every instance reports the same overlap.
      // The constructor's 300 is overwritten on the first read.
      get { m_Canal_VertikalOverlap = PrefabConnection_Pages_CF_CF.GlobalParam_Canal_VertikalOverlap; return m_Canal_VertikalOverlap; }
      // Writing goes through to the static, so the new value appears on every other item read
      // afterwards.
      set { m_Canal_VertikalOverlap = value; PrefabConnection_Pages_CF_CF.GlobalParam_Canal_VertikalOverlap = m_Canal_VertikalOverlap; }
    }



    [GlobalizedPropertyAttribute(CategoryId = "Item_CF_C.CanalGeometry",
                                 DisplayNameId = "Item_CF_C.Distance_A",
                                 DescriptionId = "Item_CF_C.Distance_A.Help",
                                 CategoryOrder = 1),
    PropertyOrder(3), PropertySvg(SvgId = "CF_C3"),
    PropertyDecPlaces(DecimalPlaces = 3),
    TypeConverter(typeof(Converter_Dimension)),
    Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    public double Distance_A
    {
      // The setter stores the value as given; the half-column-length bound is in
      // ValueValidation_CF_C.
      get { return m_Distance_A; }
      set { m_Distance_A = value; }
    }

    [GlobalizedPropertyAttribute(CategoryId = "Item_CF_C.CanalGeometry",
                                 DisplayNameId = "Item_CF_C.Distance_B",
                                 DescriptionId = "Item_CF_C.Distance_B.Help",
                                 CategoryOrder = 1),
    PropertyOrder(4), PropertySvg(SvgId = "CF_C4"),
    PropertyDecPlaces(DecimalPlaces = 3),
    TypeConverter(typeof(Converter_Dimension)),
    Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    public double Distance_B
    {
      get { return m_Distance_B; }
      set { m_Distance_B = value; }
    }




    [GlobalizedPropertyAttribute(CategoryId = "Item_CF_C.CanalGeometry",
                                 DisplayNameId = "Item_CF_C.Distance_C",
                                 DescriptionId = "Item_CF_C.Distance_C.Help",
                                 CategoryOrder = 1),
    PropertyOrder(5), PropertySvg(SvgId = "CF_C5"),
    PropertyDecPlaces(DecimalPlaces = 3),
    TypeConverter(typeof(Converter_Dimension)),
    Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    public double Distance_C
    {
      // The ColumnWidth, ColumnLength and ColumnCanalCount setters can also overwrite this value.
      // Direct edits are not validated.
      get { return m_Distance_C; }
      set { m_Distance_C = value; }
    }



    [GlobalizedPropertyAttribute(CategoryId = "Item_CF_C.CanalGeometry",
                                 DisplayNameId = "Item_CF_C.ColumnCanalCount",
                                 DescriptionId = "Item_CF_C.ColumnCanalCount.Help",
                                 CategoryOrder = 1),
    PropertyOrder(6),
    Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    public eColumnCanalCount ColumnCanalCount
    {
      get { return m_ColumnCanalCount; }
      set
      {
        // Because of the equality guard, selecting the current count again neither recomputes C
        // nor calls Set_Visibility.
        if (m_ColumnCanalCount != value)
        {
          m_ColumnCanalCount = value;
          // Switching to six canals sets C to half the longer side (long side) or half the shorter
          // side (short side), and a tie within 1E-6 uses the length. E.g. width 500 and length
          // 500 give 250 in both cases. Switching to any other count leaves C untouched.
          if (m_ColumnCanalCount == eColumnCanalCount.Canals_6_long_Side)
          {
            if (m_ColumnWidth > m_ColumnLength + 1E-6)
              m_Distance_C = m_ColumnWidth / 2;
            else
              m_Distance_C = m_ColumnLength / 2;
          }
          else
            if (m_ColumnCanalCount == eColumnCanalCount.Canals_6_short_Side)
            {
              if (m_ColumnWidth < m_ColumnLength - 1E-6)
                m_Distance_C = m_ColumnWidth / 2;
              else
                m_Distance_C = m_ColumnLength / 2;
            }
          Set_Visibility();
        }
      }
    }

    [GlobalizedPropertyAttribute(CategoryId = "Item_CF_C.CanalGeometry",
                                 DisplayNameId = "Item_CF_C.ColumnCanalCountCustom",
                                 DescriptionId = "Item_CF_C.ColumnCanalCountCustom.Help",
                                 CategoryOrder = 1),
    PropertyOrder(7),
    Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    public int ColumnCanalCountCustom
    {
      get { return m_ColumnCanalCountCustom; }
      set { m_ColumnCanalCountCustom = value; }
    }



    [GlobalizedPropertyAttribute(CategoryId = "Item_CF_C.CanalGeometry",
                                 DisplayNameId = "Item_CF_C.ColumnCanalDirection",
                                 DescriptionId = "Item_CF_C.ColumnCanalDirection.Help",
                                 CategoryOrder = 1),
    PropertyOrder(8),
    Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    public eColumnCanalDirection ColumnCanalDirection
    {
      get { return m_ColumnCanalDirection; }
      set
      {
        if (m_ColumnCanalDirection != value)
        {
          // Changing the direction affects nothing but the visibility refresh.
          m_ColumnCanalDirection = value;
          Set_Visibility();
        }
      }
    }

    [GlobalizedPropertyAttribute(CategoryId = "Item_CF_C.CanalGeometry",
                                 DisplayNameId = "Item_CF_C.ColumnCanalDirectionCustom",
                                 DescriptionId = "Item_CF_C.ColumnCanalDirectionCustom.Help",
                                 CategoryOrder = 1),
    PropertyOrder(9),
    Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    public int ColumnCanalDirectionCustom
    {
      get { return m_ColumnCanalDirectionCustom; }
      set { m_ColumnCanalDirectionCustom = value; }
    }




    public PrefabConnection_Item_CF_C()
      : base()
    {
      //Type
      SelectedTyp = "CF_1_only_column";

      //Sizes
      m_ColumnWidth = 500;
      // Fields are written directly rather than through the setters, so the Distance_C rules do
      // not run here. C is set by hand to 250, half of 500.
      m_ColumnLength = 500;

      //Fixture
      m_CanalFixture = new Input_Fixture(1, 1);

      // This default reaches only the field and the validator's default value. The shared static
      // overlap is not written here.
      m_Canal_VertikalOverlap = 300;
      m_Distance_A = 100;
      m_Distance_B = 100;
      m_Distance_C = 250;

      //Canals
      m_ColumnCanalCount = eColumnCanalCount.Canals_4;
      m_ColumnCanalCountCustom = 0;

      m_ColumnCanalDirection = eColumnCanalDirection.short_Distance;
      m_ColumnCanalDirectionCustom = 0;

      // Order matters. Validators capture the field values at this point as their defaults, and
      // Set_Visibility looks up commands by name, so it must come after AddPropertyCommands.
      AddPropertyCommands();
      AddValidationCommands();
      Set_Visibility();
    }

    private void AddPropertyCommands()
    {
      // Commands are keyed by these property name strings; Set_Visibility indexes two of them.
      // Distance_C is the only one registered with true as the third argument.
      this.PropertyCommands.Add(new PropertyCommand("CanalFixture", true, false));

      this.PropertyCommands.Add(new PropertyCommand("Canal_VertikalOverlap", true, false));
      this.PropertyCommands.Add(new PropertyCommand("Distance_A", true, false));
      this.PropertyCommands.Add(new PropertyCommand("Distance_B", true, false));
      this.PropertyCommands.Add(new PropertyCommand("Distance_C", true, true));

      this.PropertyCommands.Add(new PropertyCommand("ColumnCanalCount", true, false));
      this.PropertyCommands.Add(new PropertyCommand("ColumnCanalCountCustom", true, false));

      this.PropertyCommands.Add(new PropertyCommand("ColumnCanalDirection", true, false));
      this.PropertyCommands.Add(new PropertyCommand("ColumnCanalDirectionCustom", true, false));
    }

    private void AddValidationCommands()
    {
      // Only these three properties get checks. Each validator receives the field's current value
      // as its default and a reference back to this item.
      this.PropertyValidationCommands.Add(new ValueValidation_CF_C("Canal_VertikalOverlap", m_Canal_VertikalOverlap, this));
      this.PropertyValidationCommands.Add(new ValueValidation_CF_C("Distance_A", m_Distance_A, this));
      this.PropertyValidationCommands.Add(new ValueValidation_CF_C("Distance_B", m_Distance_B, this));
    }

    /// <summary>
    /// Both custom fields are hidden whatever count or direction is selected. This runs from the
    /// constructor and from the count and direction setters.
    /// </summary>
    private void Set_Visibility()
    {
      //Custom
      this.PropertyCommands["ColumnCanalCountCustom"].Visible = false;
      this.PropertyCommands["ColumnCanalDirectionCustom"].Visible = false;
    }
  }



  //Checkt die Parameter in der Tabelle
  class ValueValidation_CF_C : CValidationCommand, IValidationCommand
  {

    /// <summary>
    /// _defaultValue is returned by DefaultValue. _dataclass is read when each check runs, for the
    /// item's type, width and length.
    /// </summary>
    private double _defaultValue;
    private PrefabConnection_Item_CF_C _dataclass;


    public ValueValidation_CF_C(string name, double defaultValue, PrefabConnection_Item_CF_C dataclass)
      : base(name)
    {
      _defaultValue = defaultValue;
      _dataclass = dataclass;
    }

    /// <summary>
    /// clone uses this copy constructor. The copy holds the same item reference, so both validators
    /// read the same item.
    /// </summary>
    public ValueValidation_CF_C(ValueValidation_CF_C mvv)
      : base(mvv)
    {
      _defaultValue = mvv._defaultValue;
      _dataclass = mvv._dataclass;
    }

    /// <summary>
    /// Verifies whether the value is valid.
    /// </summary>
    /// <param name="value">Value to check.</param>
    /// <param name="args">Check the results.</param>
    /// <returns>True if value is valid, otherwise false.</returns>
    public virtual bool isValid(object value, FailureArgs args)
    {
      // The result starts as valid. A case may set a message key and clear _ok, and a name with no
      // matching case passes unchanged.
      bool _ok = true;
      double _eps = 1e-6;
      string _msg = "";

      // Only a boxed double passes. A boxed int such as 100 fails even though it is numeric, and a
      // null value throws on GetType before any check.
      if (value.GetType() != typeof(Double))
      {
        args.Failure = true;
        args.Message = "value is not Double";
        return false;
      }


      switch (_name)
      {
        //Parameter Overlap
        case "Canal_VertikalOverlap":
          // The overlap must be positive, so any value below 1e-6, including 0, is rejected.
          if ((double)value < _eps)
          {
            _msg = "ErrorMessage.10001";
            _ok = false;
          }
          else
          {
            // Only for type CF_1 must the overlap also reach the shared connection bar overlap.
            // The default type CF_1_only_column skips this check.
            if (_dataclass.SelectedTyp == "CF_1")
            {
              if ((double)value < PrefabConnection_Pages_CF_CF.GlobalParam_ConnectionBar_VertikalOverlap - _eps)
              {
                _msg = "ErrorMessage.10004";
                _ok = false;
              }
            }
          }
          break;

        //Parameter A
        case "Distance_A":
          if ((double)value < _eps)
          {
            _msg = "ErrorMessage.10001";
            _ok = false;
          }
          else
          {
            // A may be at most half the column length plus tolerance, e.g. with length 500, 250
            // passes and 250.1 fails.
            if ((double)value > _dataclass.ColumnLength / 2 + _eps)
            {
              _msg = "ErrorMessage.10003";
              _ok = false;
            }
          }
          break;

        //Parameter B
        case "Distance_B":
          if ((double)value < _eps)
          {
            _msg = "ErrorMessage.10001";
            _ok = false;
          }
          else
          {
            // B is limited in the same way by half the column width.
            if ((double)value > _dataclass.ColumnWidth / 2 + _eps)
            {
              _msg = "ErrorMessage.10003";
              _ok = false;
            }
          }
          break;
      }




      if (_ok)
        return true;

      else
      {
        args.Failure = true;
        // _msg holds only a key, and the readable text comes from the string table. The type
        // failure above uses a literal text instead.
        args.Message = TalmeNex.PrefabConnection_StringTable.GetString(_msg);
        return false;
      }
    }
    // public bool isValid


    public virtual IValidationCommand clone()
    {
      return new ValueValidation_CF_C(this);
    }

    /// <summary>
    /// Gets or sets default value.
    /// </summary>
    public virtual object DefaultValue
    {
      get
      {
        // Returns the boxed double captured when the validator was constructed.
        return _defaultValue;
      }
      set
      {
      }
    }

  }// class ValueValidation_CF_C

}
