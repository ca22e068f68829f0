using System;
using System.Windows.Forms;
using System.Drawing.Design;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Drawing.Imaging;
using System.Drawing.Text;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.KoFeRaster.Converters;
using Dormebex.Interfaces;

namespace Dormebex.KoFeRaster.PG_Data
{
  #region ClassMainPropertyKoFeRaster
  /// <summary>
  /// Holds the settings of one axis item as properties that a property grid shows through the
  /// attributes on each member: overhang, line type, pen format, labelling and font. Most setters
  /// store a new value only when it differs from the old one and then raise OnUpdateModifiedAx, so
  /// listeners hear only about real changes. The visibility and read-only state of each row live in
  /// PropertyCommands, which the constructor fills once and Set_Visibility recomputes whenever a
  /// switch property changes. Label text is built and checked by outside handlers through
  /// CreateLabelingString and InputStrgIsCorrect.
  /// </summary>
  [GlobalizedType(BaseName = "NP_KoFeRaster_StringTable")]
  public class KoFeRaster_Item_Ax : Dormebex.DordaVik.PG_Data.PG_BaseClass
  {
    #region EventAx                                                                                                                                  
    /// <summary>
    /// Raised by the LabelingStrg setter so a handler can accept or reject the new text for the
    /// current LabelingFormat. The handler answers through m_IsOK in the event arguments.
    /// </summary>
    public event CheckingInputs_Delegates  InputStrgIsCorrect;
    /// <summary>
    /// Raised by the LabelingFormat setter so a handler can build a new label text for the chosen
    /// format. The handler's result, m_FinalStrg, is copied into m_LabelingStrg.
    /// </summary>
    public event CreateInptStrg_Delegates CreateLabelingString;
    /// <summary>
    /// Raised with OnUpdateModifiedAx_EventArgs after a stored value has actually changed. Setting
    /// a property to the value it already has does not raise it.
    /// </summary>
    public event EventHandler     OnUpdateModifiedAx;
    #endregion

    #region MyVariables
    /// <summary>
    /// Overhang of the axis. It is 500.0 after construction and is one of the seven values handed
    /// to the validation commands.
    /// </summary>
    private double                      m_AxOverhang;
    //-----
    private bool                        m_AxLineTypeAccess;
    /// <summary>
    /// Line type shown in the grid. Whether its row can be edited is decided by m_AxLineTypeAccess
    /// through Set_Visibility.
    /// </summary>
    private eAxLine_Type                m_AxLineType;
    //-----
    private int                         m_AxFormatLayer;
    /// <summary>
    /// Layer name shown in the grid. Set_Visibility always makes this row read-only.
    /// </summary>
    private string                      m_AxFormatLayerName;
    /// <summary>
    /// Pen settings are kept as integer codes and are shown through the pen, stroke and colour
    /// converters and editors named on their properties.
    /// </summary>
    private int                         m_AxFormatPenThickness;
    private int                         m_AxFormatPenStyle;
    private int                         m_AxFormatPenColour;
    //-----
    private bool                        m_LabelingCreate;
    /// <summary>
    /// Labelling settings. None of their rows is visible while m_LabelingCreate is false.
    /// </summary>
    private eTextPos_Type               m_LabelingType;
    private double                      m_LabelingDistance;
    private double                      m_LabelingAngle;
    private eLabeling_Format            m_LabelingFormat;
    private string                      m_LabelingStrg;
    private bool                        m_LabelingFrameCreate;
    private eTextFrame_Type             m_LabelingFrameType;
    //-----
    private int                         m_FontType;
    /// <summary>
    /// Font height, width and height-to-width ratio are kept linked by their setters, so that width
    /// equals height divided by ratio, up to floating-point rounding.
    /// </summary>
    private double                      m_FontHeight;
    private double                      m_FontWidth;
    /// <summary>
    /// Ratio of font height to font width. A value of 2.0 means the characters are half as wide as
    /// they are tall.
    /// </summary>
    private double                      m_FontRatioHtoW;
    private double                      m_FontAngle;
    #endregion MyVariables

    #region SpecialAx
    /// <summary> Get or Set m_AxLineTypeAccess </summary>
    [Browsable(false)]
    public bool AxLineTypeAccess
    {
      get { return m_AxLineTypeAccess;}
      set
      {
        // Set_Visibility runs only when the flag actually flips. This flag has no grid row of its
        // own and takes effect only through the ReadOnly state of the AxLineType row.
        if (m_AxLineTypeAccess != value)
        {
          m_AxLineTypeAccess = value;
          Set_Visibility();
        }
      }
    }

    /// <summary> Get or Set Layer no. </summary>
    [Browsable(false)]
    public int AxFormatLayer
    {
      get { return m_AxFormatLayer; }
      set 
      {
        // Outside a dialog update the incoming value is ignored and the number is read again from
        // NemAll_DataGeneral, so the field follows the active layer. Only during a dialog update
        // is the given value stored.
        if (DialogUpdate == false)
        {
          m_AxFormatLayer = Dormebex.Interfaces.NemAll_DataGeneral.GetActualLayerNumber();
        } // if (DialogUpdate == false)
        else
        {
          if (m_AxFormatLayer != value)
          {
            m_AxFormatLayer = value;
          } // if (m_AxFormatLayer != value)
        } // if (DialogUpdate == true)
      } // set {
    }
    #endregion SpecialAx

    #region CategoryAx
    /// <summary>
    /// AxOverhang comes first in the "Ax" category and is edited with three decimal places. A
    /// change raises OnUpdateModifiedAx.
    /// </summary>
    [PropertyOrder(0)]
    [TypeConverter(typeof( Dormebex.TypeConverters.Converter_Dimension    ))]
    [GlobalizedProperty(CategoryId = "KoFeRaster_Item.Ax", DisplayNameId = "KoFeRaster_Item.AxOverhang", DescriptionId = "KoFeRaster_Item.AxOverhang.Help", CategoryOrder = 1 )]
    [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(UITypeEditor))  ]
    [PropertyDecPlaces(DecimalPlaces =  3)]
    [PropertySvg(SvgId = "CB_1_O6")]
    public double AxOverhang
    {
      get { return m_AxOverhang; }
      set
      {
        // Doubles are compared exactly. Setting 500.0 again when the field already holds 500.0
        // does nothing and raises no event.
        if (m_AxOverhang != value )
        {
          m_AxOverhang = value;
          if (OnUpdateModifiedAx != null)
          {
            OnUpdateModifiedAx_EventArgs e = new OnUpdateModifiedAx_EventArgs();
            OnUpdateModifiedAx(this, e);
          }
        }
      }
    }

    /// <summary>
    /// Unlike its neighbours, this setter writes the value even when it is unchanged and raises no
    /// OnUpdateModifiedAx. Listeners are therefore not told of a line type change made here.
    /// </summary>
    [PropertyOrder(1)]
    [TypeConverter(typeof(Converter_AxLineType))]
	[GlobalizedProperty(CategoryId = "KoFeRaster_Item.Ax", DisplayNameId = "KoFeRaster_Item.AxLineType", DescriptionId = "KoFeRaster_Item.AxLineType.Help", CategoryOrder = 1 )]
    [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(UITypeEditor))  ]
    [PropertySvg(SvgId = "CB_1_O6")]
    public eAxLine_Type AxLineType
    {
      get { return m_AxLineType;}
      set 
      { 
        m_AxLineType = value; 
      }
    }
    #endregion CategoryAx

    #region CategoryAxFormat
    /// <summary>
    /// The row is read-only in the grid. When DialogUpdate is false the setter ignores the passed
    /// text and reads the active layer name instead. No modified event is raised.
    /// </summary>
    [PropertyOrder(2)]
    [PropertySvg(SvgId = "CB_1_O7")]
    [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(UITypeEditor))  ]
    [GlobalizedProperty(CategoryId = "KoFeRaster_Item.AxFormat", DisplayNameId = "KoFeRaster_Item.AxFormatLayer", DescriptionId = "KoFeRaster_Item.AxFormatLayer.Help", CategoryOrder = 2 )]
    public string AxFormatLayerName
    {
      get { return m_AxFormatLayerName; } 
      set
      {
        if (DialogUpdate == false)
        {
          // The row's ReadOnly flag is cleared only for the moment of the write and set back to
          // true afterwards. The row thus ends up read-only, as Set_Visibility leaves it. The
          // "AxFormatLayerName" entry must already exist in PropertyCommands for this lookup.
          PropertyCommands["AxFormatLayerName"].ReadOnly = false;
          m_AxFormatLayerName = Dormebex.Interfaces.NemAll_Fertigteile.Get_ActualLayerName();
          PropertyCommands["AxFormatLayerName"].ReadOnly = true;
        } // if (DialogUpdate == false)
        else
        {
          // During a dialog update the given name is stored as is, but only if it differs from the
          // current one.
          if (m_AxFormatLayerName != value )
          {
            m_AxFormatLayerName = value;
          } // if (m_AxFormatLayerName != value)
        } // if (DialogUpdate == true)
      }
    }
    
    /// <summary>
    /// Pen thickness is an integer code edited with the pen editor. A change raises
    /// OnUpdateModifiedAx.
    /// </summary>
    [PropertyOrder(3)]
    [TypeConverter( typeof(Dormebex.TypeConverters.Converter_Pen))]
    [PropertySvg(SvgId = "CB_1_O8")]
    [Editor(typeof(Dormebex.UITypeEditors.Editor_Pen), typeof(UITypeEditor))  ]
    [GlobalizedProperty(CategoryId = "KoFeRaster_Item.AxFormat", DisplayNameId = "KoFeRaster_Item.AxFormatPenThickness", DescriptionId = "KoFeRaster_Item.AxFormatPenThickness.Help", CategoryOrder = 2 )]
    public int AxFormatPenThickness
    {
      get { return m_AxFormatPenThickness; }
      set
      {
        if (m_AxFormatPenThickness != value )
        {
          m_AxFormatPenThickness = value;
          if (OnUpdateModifiedAx != null)
          {
            OnUpdateModifiedAx_EventArgs e = new OnUpdateModifiedAx_EventArgs();
            OnUpdateModifiedAx(this, e);
          }
        }
      }
    }

    /// <summary>
    /// Pen style is an integer code edited with the stroke editor. A change raises
    /// OnUpdateModifiedAx.
    /// </summary>
    [TypeConverter(typeof( Dormebex.TypeConverters.Converter_Stroke ))]
    [PropertyOrder(4)]
    [GlobalizedProperty(CategoryId = "KoFeRaster_Item.AxFormat", DisplayNameId = "KoFeRaster_Item.AxFormatPenStyle", DescriptionId = "KoFeRaster_Item.AxFormatPenStyle.Help", CategoryOrder = 2 )]
    [PropertySvg(SvgId = "CB_1_O9")]
    [Editor(typeof(Dormebex.UITypeEditors.Editor_Stroke), typeof(UITypeEditor))  ]
    public int AxFormatPenStyle
    {
      get { return m_AxFormatPenStyle; }
      set
      {
        if (m_AxFormatPenStyle != value)
        {
          m_AxFormatPenStyle = value;
          if (OnUpdateModifiedAx != null)
          {
            OnUpdateModifiedAx_EventArgs e = new OnUpdateModifiedAx_EventArgs();
            OnUpdateModifiedAx(this, e);
          }
        }
      }
    }

    /// <summary>
    /// Pen colour is an integer code edited with the colour editor. A change raises
    /// OnUpdateModifiedAx.
    /// </summary>
    [PropertyOrder(5)]
    [PropertySvg(SvgId = "CB_1_O25")]
    [TypeConverter( typeof(Dormebex.TypeConverters.Converter_Color))]
    [Editor(typeof(Dormebex.UITypeEditors.Editor_Color), typeof(UITypeEditor))  ]
    [GlobalizedProperty(CategoryId = "KoFeRaster_Item.AxFormat", DisplayNameId = "KoFeRaster_Item.AxFormatPenColour", DescriptionId = "KoFeRaster_Item.AxFormatPenColour.Help", CategoryOrder = 2 )]
    public int AxFormatPenColour
    {
      get { return m_AxFormatPenColour; }
      set
      {
        if (m_AxFormatPenColour != value )
        {
          m_AxFormatPenColour = value;
          if (OnUpdateModifiedAx != null)
          {
            OnUpdateModifiedAx_EventArgs e = new OnUpdateModifiedAx_EventArgs();
            OnUpdateModifiedAx(this, e);
          }
        }
      }
    }
    #endregion CategoryAxFormat
    
    #region CategoryLabeling
    /// <summary>
    /// Master switch for labelling. While it is false, Set_Visibility hides every labelling row and
    /// every font row.
    /// </summary>
    [PropertyOrder(6)]
    [GlobalizedProperty(CategoryId = "KoFeRaster_Item.Labeling", DisplayNameId = "KoFeRaster_Item.LabelingCreate", DescriptionId = "KoFeRaster_Item.LabelingCreate.Help", CategoryOrder = 3 )]
    [Editor(typeof(Dormebex.UITypeEditors.Editor_CheckBox), typeof(UITypeEditor))  ]
    [TypeConverter( typeof(Dormebex.TypeConverters.Converter_CheckBox))]
    public bool LabelingCreate
    {
      get { return m_LabelingCreate;}
      set 
      {
        if (m_LabelingCreate != value)
        {
          m_LabelingCreate = value;
          // Visibility is updated before listeners are notified, so the grid rows already match
          // the new switch when OnUpdateModifiedAx handlers run.
          Set_Visibility();
          if (OnUpdateModifiedAx != null)
          {
            OnUpdateModifiedAx_EventArgs e = new OnUpdateModifiedAx_EventArgs();
            OnUpdateModifiedAx(this, e);
          }
        }
      }
    }

    /// <summary>
    /// Position of the label text, start after construction. A change raises OnUpdateModifiedAx.
    /// </summary>
    [PropertyOrder(7)]
    [GlobalizedProperty(CategoryId = "KoFeRaster_Item.Labeling", DisplayNameId = "KoFeRaster_Item.LabelingType", DescriptionId = "KoFeRaster_Item.LabelingType.Help", CategoryOrder = 3 )]
    [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(UITypeEditor))  ]
    [TypeConverter(typeof( Converter_LabelingType))]
    [PropertySvg(SvgId = "CB_1_O9")]
    public eTextPos_Type LabelingType
    {
      get { return m_LabelingType; }
      set 
      {
        if (m_LabelingType != value  )
        {
          m_LabelingType = value;
          if (OnUpdateModifiedAx != null)
          {
            OnUpdateModifiedAx_EventArgs e = new OnUpdateModifiedAx_EventArgs();
            OnUpdateModifiedAx(this, e);
          }
        }
      }
    }

    /// <summary>
    /// Distance of the label, edited with three decimal places and checked by a validation command
    /// registered in AddValidationCommands.
    /// </summary>
    [PropertyOrder(8)]
    [TypeConverter( typeof(Dormebex.TypeConverters.Converter_Dimension    ))]
    [GlobalizedProperty(CategoryId = "KoFeRaster_Item.Labeling", DisplayNameId = "KoFeRaster_Item.LabelingDistance", DescriptionId = "KoFeRaster_Item.LabelingDistance.Help", CategoryOrder = 3 )]
    [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(UITypeEditor))  ]
    [PropertyDecPlaces(DecimalPlaces =  3)]
    [PropertySvg(SvgId = "CB_1_O10")]
    public double LabelingDistance
    {
      get { return m_LabelingDistance; }
      set
      {
        if (m_LabelingDistance != value )
        {
          m_LabelingDistance = value;
          if (OnUpdateModifiedAx != null)
          {
            OnUpdateModifiedAx_EventArgs e = new OnUpdateModifiedAx_EventArgs();
            OnUpdateModifiedAx(this, e);
          }
        }
      }
    }

    /// <summary>
    /// Angle of the label, shown through its own angle converter with three decimal places and
    /// checked by a registered validation command.
    /// </summary>
    [PropertyOrder(9)]
    [TypeConverter( typeof(Converter_LabelingAngle  ))]
    [GlobalizedProperty(CategoryId = "KoFeRaster_Item.Labeling", DisplayNameId = "KoFeRaster_Item.LabelingAngle", DescriptionId = "KoFeRaster_Item.LabelingAngle.Help", CategoryOrder = 3 )]
    [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(UITypeEditor))  ]
    [PropertyDecPlaces(DecimalPlaces =  3)]
    [PropertySvg(SvgId = "CB_1_O11")]
    public double LabelingAngle
    {
      get { return m_LabelingAngle; }
      set
      {
        if (m_LabelingAngle != value )
        {
          m_LabelingAngle = value;
          if (OnUpdateModifiedAx != null)
          {
            OnUpdateModifiedAx_EventArgs e = new OnUpdateModifiedAx_EventArgs();
            OnUpdateModifiedAx(this, e);
          }
        }
      }
    }

    /// <summary>
    /// Changing the format also replaces the label text when a CreateLabelingString handler is
    /// attached, so format and text stay in step.
    /// </summary>
    [PropertyOrder(10)]
    [TypeConverter(typeof( Converter_LabelingFormat))]
    [GlobalizedProperty(CategoryId = "KoFeRaster_Item.Labeling", DisplayNameId = "KoFeRaster_Item.LabelingFormat", DescriptionId = "KoFeRaster_Item.LabelingFormat.Help", CategoryOrder = 3 )]
    [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(UITypeEditor))  ]
    public eLabeling_Format LabelingFormat
    {
      get { return m_LabelingFormat; }
      set 
      {
        if (m_LabelingFormat != value )
        {
          m_LabelingFormat = value;
          // The arguments carry the new format and the fixed values 0, 0 and -1. The handler's
          // m_FinalStrg is written straight into the field, without the InputStrgIsCorrect check
          // that the LabelingStrg setter applies.
          if (CreateLabelingString!= null)
          {
            CreateLabelingString_EventArgs e = new CreateLabelingString_EventArgs(LabelingFormat, 0, 0, -1);
            CreateLabelingString(this, e);
            m_LabelingStrg = e.m_FinalStrg;
          }
          else
          {
           // With no handler attached, a warning box appears during a dialog update and the old
           // label text is kept. Outside a dialog update nothing is shown.
           if (DialogUpdate == true)
           {
             String H1 = NP_KoFeRaster_UC.KoFeRaster_StringTable.GetString("Warning.Caption");
             String H2 = NP_KoFeRaster_UC.KoFeRaster_StringTable.GetString("WarningMessage.10002");
             MessageBox.Show(H2, H1, MessageBoxButtons.OK, MessageBoxIcon.Warning);
           }
          }
          // The modified event follows in both branches, because the format itself has changed
          // even if no new text could be made.
          if (OnUpdateModifiedAx != null)
          {
            OnUpdateModifiedAx_EventArgs e = new OnUpdateModifiedAx_EventArgs();
            OnUpdateModifiedAx(this, e);
          }
        }
      }
    }

    /// <summary>
    /// Label text can be set only through a check by the InputStrgIsCorrect handler. Without that
    /// handler, it can be set only during a dialog update.
    /// </summary>
    [PropertyOrder(11)]
    [PropertySvg(SvgId = "CB_1_O13")]
    [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(UITypeEditor))  ]
    [GlobalizedProperty(CategoryId = "KoFeRaster_Item.Labeling", DisplayNameId = "KoFeRaster_Item.AxLabelingStrg", DescriptionId = "KoFeRaster_Item.AxLabelingStrg.Help", CategoryOrder = 3 )]
    public string LabelingStrg
    {
      get { return m_LabelingStrg; }
      set
      {
        // IsUpdate records whether the field was actually written, so that the modified event is
        // raised only for a stored, changed text.
        bool IsUpdate = false;
        // With a validator attached, the text is stored only when the handler sets m_IsOK to true
        // and the text differs from the current one. Rejected text leaves the old value in place
        // without a message.
        if (InputStrgIsCorrect!= null)
        {
          CheckingInputs_EventArgs e = new CheckingInputs_EventArgs(value, LabelingFormat);
          InputStrgIsCorrect(this, e);
          if (e.m_IsOK == true)
          {
            if (m_LabelingStrg != value)
            {
              IsUpdate = true;
              m_LabelingStrg = value;
            } //if (m_LabelingStrg != value)
          } // if (e.m_IsOK == true)
        } //if (InputStrgIsCorrect != null)
        else
        {
          // With no validator attached, a dialog update shows a warning and then stores the text
          // unchecked. Outside a dialog update the value is dropped silently. For example, with no
          // handler and DialogUpdate false, setting "A" leaves "1" in place.
          if (DialogUpdate == true)
          {
            String H1 = NP_KoFeRaster_UC.KoFeRaster_StringTable.GetString("Warning.Caption");
            String H2 = NP_KoFeRaster_UC.KoFeRaster_StringTable.GetString("WarningMessage.10001");
            MessageBox.Show(H2, H1, MessageBoxButtons.OK, MessageBoxIcon.Warning);          
            if (m_LabelingStrg != value)
            {
              IsUpdate = true;
              m_LabelingStrg = value;
            } //if (m_LabelingStrg != value)
          }//if (DialogUpdate == true)
        }//      else
        // Both conditions are needed: a listener must be attached, and the text must actually have
        // been stored by one of the two branches above.
        if (OnUpdateModifiedAx != null && IsUpdate)
        {
          OnUpdateModifiedAx_EventArgs e2 = new OnUpdateModifiedAx_EventArgs();
          OnUpdateModifiedAx(this, e2);
        } //if (OnUpdateModifiedAx != null && IsUpdate)
      } //set
    }

    /// <summary>
    /// Switch for the frame around the label. Its value decides, through Set_Visibility, whether
    /// the LabelingFrameType row is shown, but only while LabelingCreate is also true.
    /// </summary>
    [PropertyOrder(12)]
    [TypeConverter( typeof(Dormebex.TypeConverters.Converter_CheckBox))]
    [Editor(typeof(Dormebex.UITypeEditors.Editor_CheckBox), typeof(UITypeEditor))  ]
    [GlobalizedProperty(CategoryId = "KoFeRaster_Item.Labeling", DisplayNameId = "KoFeRaster_Item.LabelingFrameCreate", DescriptionId = "KoFeRaster_Item.LabelingFrameCreate.Help", CategoryOrder = 3 )]
    public bool LabelingFrameCreate
    {
      get { return m_LabelingFrameCreate;}
      set 
      {
        if (m_LabelingFrameCreate != value)
        {
          // The field is stored before Set_Visibility runs, because Set_Visibility reads
          // LabelingFrameCreate to decide whether the frame type row is shown.
          m_LabelingFrameCreate = value;
          Set_Visibility();
          if (OnUpdateModifiedAx != null)
          {
            OnUpdateModifiedAx_EventArgs e = new OnUpdateModifiedAx_EventArgs();
            OnUpdateModifiedAx(this, e);
          }
        }
      }
    }

    /// <summary>
    /// Shape of the label frame, square after construction. A change raises OnUpdateModifiedAx.
    /// </summary>
    [PropertyOrder(13)]
    [PropertySvg(SvgId = "CB_1_O16")]
    [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(UITypeEditor))  ]
    [TypeConverter(typeof(Converter_LabelingFrameType  ))]
    [GlobalizedProperty(CategoryId = "KoFeRaster_Item.Labeling", DisplayNameId = "KoFeRaster_Item.LabelingFrameType", DescriptionId = "KoFeRaster_Item.LabelingFrameType.Help", CategoryOrder = 3 )]
    public eTextFrame_Type LabelingFrameType
    {
      get { return m_LabelingFrameType; }
      set 
      {
        if (m_LabelingFrameType != value  )
        {
          m_LabelingFrameType = value;
          if (OnUpdateModifiedAx != null)
          {
            OnUpdateModifiedAx_EventArgs e = new OnUpdateModifiedAx_EventArgs();
            OnUpdateModifiedAx(this, e);
          }
        }
      }
    }
    #endregion CategoryLabeling

    #region FontKategorie                                                        PROPERTIES KATEGORIE Labeling Formatierung
    /// <summary>
    /// Font is kept as an integer code and shown through the font converter. A change raises
    /// OnUpdateModifiedAx.
    /// </summary>
    [PropertyOrder(14)]
    [TypeConverter(typeof( Dormebex.TypeConverters.Converter_DormerioFont))]
    [PropertySvg(SvgId = "CB_1_O16")]
    [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(UITypeEditor))  ]
    [GlobalizedProperty(CategoryId = "KoFeRaster_Item.FontParameter", DisplayNameId = "KoFeRaster_Item.FontType", DescriptionId = "KoFeRaster_Item.FontType.Help", CategoryOrder = 4)]
    public int FontType
    {
      get { return m_FontType; }
      set 
      {
        if (m_FontType != value)
        {
          m_FontType = value;
          if (OnUpdateModifiedAx != null)
          {
            OnUpdateModifiedAx_EventArgs e = new OnUpdateModifiedAx_EventArgs();
            OnUpdateModifiedAx(this, e);
          }
        }
      }
    }

    /// <summary>
    /// Setting the height keeps the ratio fixed and derives a new width from it.
    /// </summary>
    [PropertyOrder(15)]
    [GlobalizedProperty(CategoryId = "KoFeRaster_Item.FontParameter", DisplayNameId = "KoFeRaster_Item.FontHeight", DescriptionId = "KoFeRaster_Item.FontHeight.Help", CategoryOrder = 4 )]
    [TypeConverter( typeof(Converter_FontHeight    ))]
    [PropertySvg(SvgId = "CB_1_O16")]
    [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(UITypeEditor))  ]
    [PropertyDecPlaces(DecimalPlaces =  3)]
    public double FontHeight
    {
      get { return m_FontHeight; }
      set
      {
        if (m_FontHeight != value )
        {
          m_FontHeight = value;
          // For example, ratio 1.0 and height 7.0 give width 7.0, and ratio 2.0 and height 5.5
          // give width 2.75. Under double division a ratio of 0 yields an infinite width rather
          // than an exception.
          m_FontWidth = m_FontHeight / m_FontRatioHtoW;
          if (OnUpdateModifiedAx != null)
          {
            OnUpdateModifiedAx_EventArgs e = new OnUpdateModifiedAx_EventArgs();
            OnUpdateModifiedAx(this, e);
          }
        }
      }
    }

    /// <summary>
    /// Setting the width keeps the height fixed and derives a new ratio from it.
    /// </summary>
    [PropertyOrder(16)]
    [PropertySvg(SvgId = "CB_1_O16")]
    [GlobalizedProperty(CategoryId = "KoFeRaster_Item.FontParameter", DisplayNameId = "KoFeRaster_Item.FontWidth", DescriptionId = "KoFeRaster_Item.FontWidth.Help", CategoryOrder = 4 )]
    [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(UITypeEditor))  ]
    [PropertyDecPlaces(DecimalPlaces =  3)]
    public double FontWidth
    {
      get { return m_FontWidth; }
      set
      {
        if (m_FontWidth != value )
        {
          m_FontWidth = value;
          // For example, height 7.0 and width 3.5 give ratio 2.0. Under double division a width of
          // 0 yields an infinite ratio, or NaN when the height is also 0.
          m_FontRatioHtoW = m_FontHeight / m_FontWidth;
          if (OnUpdateModifiedAx != null)
          {
            OnUpdateModifiedAx_EventArgs e = new OnUpdateModifiedAx_EventArgs();
            OnUpdateModifiedAx(this, e);
          }
        }
      }
    }

    /// <summary>
    /// Setting the ratio keeps the height fixed and derives a new width, using the same formula as
    /// the FontHeight setter.
    /// </summary>
    [PropertyOrder(17)]
    [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(UITypeEditor))  ]
    [TypeConverter( typeof(Dormebex.TypeConverters.Converter_Round_Double      ))]
    [PropertyDecPlaces(DecimalPlaces =  3)]
    [GlobalizedProperty(CategoryId = "KoFeRaster_Item.FontParameter", DisplayNameId = "KoFeRaster_Item.FontRatioHtoW", DescriptionId = "KoFeRaster_Item.FontRatioHtoW.Help", CategoryOrder = 4 )]
    [PropertySvg(SvgId = "CB_1_O16")]
    public double FontRatioHtoW
    {
      get { return m_FontRatioHtoW; }
      set
      {
        if (m_FontRatioHtoW != value )
        {
          m_FontRatioHtoW = value;
          // After any of the three font-size setters, width equals height divided by ratio. For
          // example, height 5.5 with ratio 2.0 gives width 2.75.
          m_FontWidth = m_FontHeight / m_FontRatioHtoW;
          if (OnUpdateModifiedAx != null)
          {
            OnUpdateModifiedAx_EventArgs e = new OnUpdateModifiedAx_EventArgs();
            OnUpdateModifiedAx(this, e);
          }
        }
      }
    }

    /// <summary>
    /// Font angle, 90.0 after construction, shown through the angle converter and checked by a
    /// registered validation command.
    /// </summary>
    [PropertyOrder(18)]
    [TypeConverter( typeof(Dormebex.TypeConverters.Converter_Angle))]
    [GlobalizedProperty(CategoryId = "KoFeRaster_Item.FontParameter", DisplayNameId = "KoFeRaster_Item.FontAngle", DescriptionId = "KoFeRaster_Item.FontAngle.Help", CategoryOrder = 4 )]
    [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(UITypeEditor))  ]
    [PropertyDecPlaces(DecimalPlaces =  3)]
    [PropertySvg(SvgId = "CB_1_O19")]
    public double FontAngle
    {
      get { return m_FontAngle; }
      set
      {
        if (m_FontAngle != value )
        {
          m_FontAngle = value;
          if (OnUpdateModifiedAx != null)
          {
            OnUpdateModifiedAx_EventArgs e = new OnUpdateModifiedAx_EventArgs();
            OnUpdateModifiedAx(this, e);
          }
        }
      }
    }
    #endregion FontKategorie

    #region Constructor                                                                                                                     
    /// <summary>
    /// Sets every field to its starting value, then registers the grid rows, then the validations,
    /// then the initial visibility. This order is required, because Set_Visibility looks up rows
    /// that AddPropertyCommands creates, and the validations take the field values current at their
    /// creation.
    /// </summary>
    public KoFeRaster_Item_Ax()
		{
      // Fields are assigned directly rather than through the setters, so construction raises no
      // events, shows no message boxes and never reaches the DialogUpdate checks.
      m_AxOverhang                = 500.0;
      //
      m_AxLineTypeAccess          = true;
      m_AxLineType                = eAxLine_Type.axLine_3D;
      //
      m_AxFormatLayer             = NemAll_DataGeneral.GetActualLayerNumber();
      m_AxFormatLayerName         = NemAll_Fertigteile.Get_ActualLayerName();
      m_AxFormatPenThickness      = 1;
      m_AxFormatPenStyle          = 1;
      m_AxFormatPenColour         = 1;
      //
      m_LabelingCreate            = true;
      m_LabelingType              = eTextPos_Type.start;
      m_LabelingDistance          = 20.0;
      m_LabelingAngle             = 0.0;
      m_LabelingFormat            = eLabeling_Format.numberAx;
      m_LabelingStrg              = Convert.ToString("1");
      m_LabelingFrameCreate       = true;
      m_LabelingFrameType         = eTextFrame_Type.square;
      //
      m_FontType                  = 1;
      // Starting height 5.5, width 5.5 and ratio 1.0 already satisfy width = height / ratio, since
      // 5.5 / 1.0 = 5.5.
      m_FontHeight                = 5.5;
      m_FontWidth                 = 5.5;
      m_FontRatioHtoW             = 1.0;
      m_FontAngle                 = 90.0;

      // Runs before Set_Visibility, because every name that Set_Visibility looks up must already
      // be registered.
      AddPropertyCommands();
      AddValidationCommands();
      Set_Visibility();
		} // public KoFeRaster_Item_Ax()

    /// <summary>
    /// Registers one PropertyCommand per grid row under the property's name, each with the same two
    /// flags. The names must match the strings used by Set_Visibility and by the AxFormatLayerName
    /// setter exactly.
    /// </summary>
    private void AddPropertyCommands()
    {
        PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("AxOverhang", true, false));
        //
        PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("AxLineType", true, false));
        //
        PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("AxFormatLayerName", true, false));
        PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("AxFormatPenThickness", true, false));
        PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("AxFormatPenStyle", true, false));
        PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("AxFormatPenColour", true, false));
        //
        PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("LabelingCreate", true, false));
        PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("LabelingType", true, false));
        PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("LabelingDistance", true, false));
        PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("LabelingAngle", true, false));
        PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("LabelingFormat", true, false));
        PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("LabelingStrg", true, false));
        PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("LabelingStartPosition", true, false));
        PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("LabelingFrameCreate", true, false));
        PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("LabelingFrameType", true, false));
        //
        PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("FontType", true, false));
        PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("FontHeight", true, false));
        PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("FontWidth", true, false));
        PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("FontRatioHtoW", true, false));
        PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("FontAngle", true, false));
    } // AddPropertyCommands()

    /// <summary>
    /// Registers a ValueValidation_Ax for each of the seven double-valued properties. Each one
    /// receives the property name, the field value at the moment of the call and this object; the
    /// integer, enum, bool and string properties get none.
    /// </summary>
    private void AddValidationCommands()
    {
        PropertyValidationCommands.Add(new ValueValidation_Ax( "AxOverhang", m_AxOverhang, this ));
        PropertyValidationCommands.Add(new ValueValidation_Ax( "LabelingDistance", m_LabelingDistance, this ));
        PropertyValidationCommands.Add(new ValueValidation_Ax( "LabelingAngle", m_LabelingAngle, this));
        PropertyValidationCommands.Add(new ValueValidation_Ax( "FontHeight", m_FontHeight, this));
        PropertyValidationCommands.Add(new ValueValidation_Ax( "FontWidth", m_FontWidth, this));
        PropertyValidationCommands.Add(new ValueValidation_Ax( "FontRatioHtoW", m_FontRatioHtoW, this));
        PropertyValidationCommands.Add(new ValueValidation_Ax( "FontAngle", m_FontAngle, this));
    } // AddValidationCommands()

    /// <summary>
    /// Recomputes the Visible and ReadOnly flags from AxLineTypeAccess, LabelingCreate and
    /// LabelingFrameCreate. It runs from the constructor and from the three setters of these
    /// switches. Because it sets every flag it touches on each call, the result depends only on the
    /// current switches, not on earlier calls.
    /// </summary>
    private void Set_Visibility()
    {
      PropertyCommands["AxOverhang"].Visible                = true;
      //
      if (m_AxLineTypeAccess == true)
        PropertyCommands["AxLineType"].ReadOnly             = false;
      else
        PropertyCommands["AxLineType"].ReadOnly             = true;
      //
      PropertyCommands["AxFormatLayerName"].Visible         = true;
      // This row stays read-only in every case. The AxFormatLayerName setter depends on this,
      // since it restores this state after writing.
      PropertyCommands["AxFormatLayerName"].ReadOnly        = true;
      PropertyCommands["AxFormatPenThickness"].Visible      = true;
      PropertyCommands["AxFormatPenStyle"].Visible          = true;
      PropertyCommands["AxFormatPenColour"].Visible         = true;
      //
      PropertyCommands["LabelingCreate"].Visible            = true;
      // For example, with LabelingCreate true and LabelingFrameCreate false, all labelling and
      // font rows are visible except LabelingFrameType. With LabelingCreate false, all of them are
      // hidden whatever the frame switch holds.
      if (LabelingCreate == true  )
      {
        PropertyCommands["LabelingType"].Visible            = true;
        PropertyCommands["LabelingDistance"].Visible        = true;
        PropertyCommands["LabelingAngle"].Visible           = true;
        PropertyCommands["LabelingFormat"].Visible          = true;
        PropertyCommands["LabelingStrg"].Visible            = true;
        PropertyCommands["LabelingStartPosition"].Visible   = true;
        PropertyCommands["LabelingFrameCreate"].Visible     = true;
        if (LabelingFrameCreate == true)
          PropertyCommands["LabelingFrameType"].Visible     = true;
        else
          PropertyCommands["LabelingFrameType"].Visible     = false;
        //
        PropertyCommands["FontType"].Visible                = true;
        PropertyCommands["FontHeight"].Visible              = true;
        PropertyCommands["FontWidth"].Visible               = true;
        PropertyCommands["FontRatioHtoW"].Visible           = true;
        PropertyCommands["FontAngle"].Visible               = true;
      } // if (LabelingCreate == true)
      else
      {
        // The font rows are hidden together with the labelling rows, so the whole labelling part
        // of the grid collapses to the single LabelingCreate row.
        PropertyCommands["LabelingType"].Visible            = false;
        PropertyCommands["LabelingDistance"].Visible        = false;
        PropertyCommands["LabelingAngle"].Visible           = false;
        PropertyCommands["LabelingFormat"].Visible          = false;
        PropertyCommands["LabelingStrg"].Visible            = false;
        PropertyCommands["LabelingStartPosition"].Visible   = false;
        PropertyCommands["LabelingFrameCreate"].Visible     = false;
        PropertyCommands["LabelingFrameType"].Visible       = false;
        //
        PropertyCommands["FontType"].Visible                = false;
        PropertyCommands["FontHeight"].Visible              = false;
        PropertyCommands["FontWidth"].Visible               = false;
        PropertyCommands["FontRatioHtoW"].Visible           = false;
        PropertyCommands["FontAngle"].Visible               = false;        
      } // elseif (LabelingCreate == false)
      
    } // private void Set_Visibility()
    #endregion
  } // public class KoFeRaster_Item_Ax
  #endregion ClassMainPropertyKoFeRaster
}
