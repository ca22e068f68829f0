/*
 * Describes one property entry built by AllDataBaseClass: its display-name id, data kind, value
 * and SVG drawing details, plus text and checkbox element ids. When an ISvgCommand is attached,
 * the three SVG getters read from it and the stored SVG fields are ignored; otherwise they return
 * what was set. The array helpers expose the value as a sequence of PG_BaseClass items for the
 * recursive fill in AllDataBaseClass. Every property is marked Browsable(false), so a property
 * grid showing an instance lists none of them.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel;
using System.CodeDom;
using System.Xml.Serialization;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.DordaVik.PG_Data;
using Dormebex.Delegates;
using Dormebex.Interfaces;

namespace Dormebex.DordaVik.PG_Data
{
  public class DataBaseClass 
  {
    private string _nameid;
    /// <summary>
    /// Optional source of SVG data; when it is non-null, the getters use it in place of _svgfile,
    /// _svgid and _svgeditable.
    /// </summary>
    private ISvgCommand m_SvgCommand;
    private string _svgfile;
    private string _svgid;
    private bool _svgeditable;
    private DataType _type;
    private object _datobject;
    private bool _localStringTable;

    private string _textactiv_svgID;
    private string _textactiv_textID;
    private bool   _textactiv_ManualControl;

    private string _checkbox_svgID;
    private string _checkbox_boxID;

		/// <summary>
		/// Holds the property name or, when present, its GlobalizedPropertyAttribute display-name
		/// id; SetObject in AllDataBaseClass uses it as the match key.
		/// </summary>
		[Browsable(false)]
		public string DataBaseClass_NameID												{ get { return this._nameid;
																																		} set { this._nameid=value;}}
		/// <summary>
		/// Write-only; setting it to null makes the SVG getters fall back to the stored fields.
		/// </summary>
		[Browsable(false)]																						
    public ISvgCommand SvgCommand                             { set { this.m_SvgCommand=value;}}
		/// <summary>
		/// Example: if SvgFile is set to a file name and a command is then attached, the getter
		/// returns the command's DrawingId, and the stored name is not seen again until the command
		/// is set to null.
		/// </summary>
		[Browsable(false)]
    public string DataBaseClass_SvgFile                       { get { if (this.m_SvgCommand != null)
                                                                        return this.m_SvgCommand.DrawingId;
                                                                      else
                                                                        return this._svgfile;
                                                                    }			set { this._svgfile=value;}}
    [Browsable(false)]																					  		
    public string DataBaseClass_SvgID                         { get { if (this.m_SvgCommand != null)
                                                                        return this.m_SvgCommand.ElementId;
                                                                      else
                                                                        return this._svgid;
                                                                    }			set { this._svgid=value;	  }}
		[Browsable(false)]																						
    public bool DataBaseClass_SvgEditable                     { get { if (this.m_SvgCommand != null)
                                                                        return this.m_SvgCommand.EditInPlace;
                                                                      else
                                                                        return this._svgeditable; 
                                                                    }			set { this._svgeditable=value;	}}
		[Browsable(false)]																						
    public DataType DataBaseClass_Type                        { get { return this._type;
																																		} set { this._type=value;}}
		[Browsable(false)]																						
    public object DataBaseClass_Datobject											{ 
                                                     get { return this._datobject; } 
                                                     set { this._datobject=value;}
                                               }

    /// <summary>
    /// Returns null when i is at or past the count, including for a non-array value, whose count is
    /// 0. A negative i passes the check and Array.GetValue throws; an element that is not a
    /// PG_BaseClass makes the cast throw.
    /// </summary>
    public PG_BaseClass Get_ArrayObject(int i)
    {
      if (this.Get_ArrayObjectCount() > i)
        return (PG_BaseClass)(this._datobject as Array).GetValue(i);
      else
        return null;
    }

    /// <summary>
    /// Returns zero for null or any non-array value, so callers can loop over the result without a
    /// type check.
    /// </summary>
    public int Get_ArrayObjectCount()
    {
      if (this._datobject is Array)
        return (this._datobject as Array).Length;
      else
        return 0;
    }

		[Browsable(false)]																						
    public bool DataBaseClass_LocalStringTable						{ 
                                                  get { return this._localStringTable;  
                                                  } 
                                                  set { _localStringTable=value;   
                                                  }
                                                }

    [Browsable(false)]																						
    public string DataBaseClass_TextActiv_svgID						{ 
                                                  get { return this._textactiv_svgID;  
                                                  } 
                                                  set { _textactiv_svgID=value;   
                                                  }
                                                }

		[Browsable(false)]																						
    public string DataBaseClass_TextActiv_TextID						{ 
                                                  get { return this._textactiv_textID;  
                                                  } 
                                                  set { _textactiv_textID=value;   
                                                  }
                                                }

		[Browsable(false)]																						
    public bool DataBaseClass_TextActiv_ManualControl     { get { return this._textactiv_ManualControl;
                                                                } 
                                                          set { _textactiv_ManualControl=value;
                                                                }
                                                        }

		[Browsable(false)]																						
    public string DataBaseClass_CheckBox_svgID						{ 
                                                  get { return this._checkbox_svgID;  
                                                  } 
                                                  set { _checkbox_svgID=value;   
                                                  }
                                                }

		[Browsable(false)]																						
    public string DataBaseClass_CheckBox_BoxID						{ 
                                                  get { return this._checkbox_boxID;  
                                                  } 
                                                  set { _checkbox_boxID=value;   
                                                  }
                                                }

		/// <summary>
		/// Every string starts empty rather than null, and the kind starts as DataType.TabPage,
		/// which AllDataBaseClass leaves in place for values that are not tab pages, PG_BaseClass
		/// objects or arrays.
		/// </summary>
		public DataBaseClass()
		{
			_nameid							= String.Empty;
			_svgfile						= String.Empty;
			_svgid							= String.Empty;
			_svgeditable				= false;
			_type								= DataType.TabPage;
			_datobject					= null;
			_localStringTable		= false;



      _textactiv_svgID                    = String.Empty;
      _textactiv_textID                   = String.Empty;
      _textactiv_ManualControl            = false;

      _checkbox_svgID                   = String.Empty;
      _checkbox_boxID                   = String.Empty;

		}

		/// <summary>
		/// Sets only the four given fields; the SVG id and the text and checkbox ids keep the
		/// default null, and the editable and local-string-table flags stay false.
		/// </summary>
		public DataBaseClass(string name, string svgfile, DataType type, object datobject)
		{
			this._nameid							= name;
			this._svgfile							= svgfile;
			this._type								= type;
			this._datobject						= datobject;
		}
	}
}
