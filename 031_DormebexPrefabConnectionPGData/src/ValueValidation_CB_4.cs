/*
 * Checks single values entered for PrefabConnection_Item_CB_4 properties. One validator is built
 * per property name, with a default value and a reference back to the item, and isValid switches
 * on that name to apply the matching rule. The rules read the item's current related values, such
 * as beam height and width, column width, console sizes and canal count, at the moment of the
 * check, so each result depends on the sibling values as they stand then. A failure sets
 * args.Failure and a message looked up by key. Names with no case pass, and so do canal cases when
 * the canal count does not match.
 */
using Dormebex.PropertyGrid.Commands;
using Dormebex.UITypeEditors;
using System.Drawing.Design;
using System;
using System.Text;
using System.ComponentModel;
using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid;
using Dormebex.TypeConverters;
using Dormebex.PropertyGrid.Attribut;

namespace Dormebex.PrefabConnection.PG_Data
{
  // ---------------- ein Parameter ---------------
  class ValueValidation_CB_4 : CValidationCommand, IValidationCommand
  {

    /// <summary>
    /// _defaultValue is returned through DefaultValue. _dataclass supplies the sibling values each
    /// rule compares against.
    /// </summary>
    private double _defaultValue;
    private PrefabConnection_Item_CB_4 _dataclass;



    /// <summary>
    /// Initializes a new instance of the <see cref="ValueValidation_CB_4"/> class.
    /// </summary>
    /// <param name="name">Name.</param>
    /// <param name="defaultValue">Specifies default value.</param>
    public ValueValidation_CB_4(string name, double defaultValue, PrefabConnection_Item_CB_4 dataclass)
      : base(name)
    {
      _defaultValue = defaultValue;
      _dataclass = dataclass;
    }

    /// <summary>
    /// clone uses this copy constructor. The copy keeps the same item reference, so both validators
    /// see the same live values.
    /// </summary>
    public ValueValidation_CB_4(ValueValidation_CB_4 mvv)
      : base(mvv)
    {
      _defaultValue = mvv._defaultValue;
      _dataclass = mvv._dataclass;
    }


    public virtual IValidationCommand clone()
    {
      return new ValueValidation_CB_4(this);
    }


    /// <summary>
    /// Gets or sets default value.
    /// </summary>
    public virtual object DefaultValue
    {
      get
      {
        // Returns the boxed double captured at construction.
        return _defaultValue;
      }
      set
      {
      }
    }

    /// <summary>
    /// Verifies whether the value is valid.
    /// </summary>
    /// <param name="value">Value to check.</param>
    /// <param name="args">Check the results.</param>
    /// <returns>True if value is valid, otherwise false.</returns>
    public virtual bool isValid(object value, FailureArgs args)
    {
      // The result starts as valid. Only a matching case can clear _ok and set a message key.
      bool _ok = true;
      double _eps = 1e-6;
      string _msg = "";

      // Only a boxed double passes; an int fails here, and a null value throws on GetType.
      if (value.GetType() != typeof(Double))
      {
        args.Failure = true;
        args.Message = "value is not Double";
        return false;
      }

      // Key 10000 marks values below -1e-6, so zero is allowed. Key 10001 marks values below 1e-6,
      // so zero is rejected. Keys 10002 and 10003 mark values outside a bound taken from another
      // property.
      switch (_name)
      {
      //Parameter B;
        case "HorizontalGapColumn_Beam":
          // The horizontal gap only has to be non-negative within tolerance.
          if ((double)value < -_eps)
          {
            _msg = "ErrorMessage.10000";
            _ok = false;
          }
          break;


        //Parameter C;
        case "BeamCutHeight":
          // The cut height must be non-negative and stay below BeamHeight by more than 1e-6. E.g.
          // with beam height 400, a cut of 400 fails and 399.9 passes.
          if ((double)value < -_eps)
          {
            _msg = "ErrorMessage.10000";
            _ok = false;
          }
          else
            if ((double)value > _dataclass.BeamHeight - _eps)
            {
              _msg = "ErrorMessage.10002";
              _ok = false;
            }
          break;


        //Parameter D
        case "VertikalGapColumn_Binder":
          if ((double)value < -_eps)
          {
            _msg = "ErrorMessage.10000";
            _ok = false;
          }
          else
          {
            // The console length bound applies only when ConsoleCreate is set; otherwise any
            // non-negative gap passes.
            if (_dataclass.ConsoleCreate)
            {
              if ((double)value > _dataclass.ConsoleLength + _eps)
              {
                _msg = "ErrorMessage.10003";
                _ok = false;
              }
            }
          }
          break;


        //Parameter E
        case "VertikalGapColumn_Binder_InBeamCut":
          if ((double)value < -_eps)
          {
            _msg = "ErrorMessage.10000";
            _ok = false;
          }
          break;

        //Parameter F
        case "SupportLength":
          // The support length must be positive; 0 is rejected.
          if ((double)value < _eps)
          {
            _msg = "ErrorMessage.10001";
            _ok = false;
          }
          break;

        //Parameter G
        case "ConsoleHeight":
          if ((double)value < _eps)
          {
            _msg = "ErrorMessage.10001";
            _ok = false;
          }
          else
          {
            // The height may not fall below the vertical chamfer. The ConsoleVertikalChamfer case
            // checks the same pair from the other side, so an edit to either keeps the chamfer at
            // most the height.
            if ((double)value < _dataclass.ConsoleVertikalChamfer - _eps)
            {
              _msg = "ErrorMessage.10003";
              _ok = false;
            }
          }
          break;


        case "ConsoleLength":
          if ((double)value < _eps)
          {
            _msg = "ErrorMessage.10001";
            _ok = false;
          }
          else
          {
            // Same pairing as height and vertical chamfer: the length may not fall below the
            // horizontal chamfer.
            if ((double)value < _dataclass.ConsoleHorizontalChamfer - _eps)
            {
              _msg = "ErrorMessage.10003";
              _ok = false;
            }
          }
          break;

        case "ConsoleWidth":
          if ((double)value < _eps)
          {
            _msg = "ErrorMessage.10001";
            _ok = false;
          }
          else
          {
            // The width plus both side distances must fit in the column width. E.g. a column of
            // 500 with sides of 50 and 60 allows a console width of at most 390.
            if ((double)value + _dataclass.ConsoleSideDistance1 + _dataclass.ConsoleSideDistance2 > _dataclass.ColumnWidth + _eps)
            {
              _msg = "ErrorMessage.10003";
              _ok = false;
            }
          }
          break;


        case "ConsoleVertikalChamfer":
          if ((double)value < -_eps)
          {
            _msg = "ErrorMessage.10000";
            _ok = false;
          }
          else
          {
            if ((double)value > _dataclass.ConsoleHeight + _eps)
            {
              _msg = "ErrorMessage.10003";
              _ok = false;
            }
          }
          break;


        case "ConsoleHorizontalChamfer":
          if ((double)value < -_eps)
          {
            _msg = "ErrorMessage.10000";
            _ok = false;
          }
          else
          {
            if ((double)value > _dataclass.ConsoleLength + _eps)
            {
              _msg = "ErrorMessage.10003";
              _ok = false;
            }
          }
          break;

        case "ConsoleSideDistance1":
          if ((double)value < -_eps)
          {
            _msg = "ErrorMessage.10000";
            _ok = false;
          }
          else
          {
            // Only the two side distances are summed here; the console width is checked in its own
            // case. E.g. column 500 and side 2 of 60 allow side 1 up to 440.
            if ((double)value + _dataclass.ConsoleSideDistance2 > _dataclass.ColumnWidth + _eps)
            {
              _msg = "ErrorMessage.10003";
              _ok = false;
            }
            else
            {
              double _cd = _dataclass.ColumnWidth - (double)value - _dataclass.ConsoleSideDistance2;
              if ((double)value + _dataclass.ConsoleSideDistance2 + _cd > _dataclass.ColumnWidth + _eps)
              {
                _msg = "ErrorMessage.10003";
                _ok = false;
              }
            }
          }
          break;


        case "ConsoleSideDistance2":
          if ((double)value < -_eps)
          {
            _msg = "ErrorMessage.10000";
            _ok = false;
          }
          else
          {
            // Mirror of the ConsoleSideDistance1 rule with the two sides swapped.
            if ((double)value + _dataclass.ConsoleSideDistance1 > _dataclass.ColumnWidth + _eps)
            {
              _msg = "ErrorMessage.10003";
              _ok = false;
            }
            else
            {
              double _cd = _dataclass.ColumnWidth - (double)value - _dataclass.ConsoleSideDistance1;
              if ((double)value + _dataclass.ConsoleSideDistance1 + _cd > _dataclass.ColumnWidth + _eps)
              {
                _msg = "ErrorMessage.10003";
                _ok = false;
              }
            }
          }
          break;


        case "HorizontalCanalDistanceToBeamEnd":
          if ((double)value < -_eps)
          {
            _msg = "ErrorMessage.10000";
            _ok = false;
          }
          else
          {
            // The distance may reach the support length minus the in-cut gap. E.g. support 300 and
            // gap 20 allow up to 280.
            if ((double)value > _dataclass.SupportLength - _dataclass.VertikalGapColumn_Binder_InBeamCut + _eps)
            {
              _msg = "ErrorMessage.10003";
              _ok = false;
            }
          }
          break;

        case "CanalDistanceToBeamEdge1":
          // Checked only with one canal; with any other count the value passes. The upper bound is
          // the full beam width.
          if (_dataclass.CountOfCanals == Dormebex.PrefabConnection.PG_Data.eCountOfCanals.one)
          {
            if ((double)value < -_eps)
            {
              _msg = "ErrorMessage.10000";
              _ok = false;
            }
            else
            {
              if ((double)value > _dataclass.BeamWidth + _eps)
              {
                _msg = "ErrorMessage.10003";
                _ok = false;
              }
              else
              {
                double _cd = _dataclass.BeamWidth - (double)value;
                if ((double)value + _cd > _dataclass.BeamWidth + _eps)
                {
                  _msg = "ErrorMessage.10003";
                  _ok = false;
                }
              }
            }
          }
          break;


        case "CanalDistanceToBeamEdge2":
          // Same range as edge 1, between zero and the beam width, applied only when there is one
          // canal.
          if (_dataclass.CountOfCanals == Dormebex.PrefabConnection.PG_Data.eCountOfCanals.one)
          {
            if ((double)value < -_eps)
            {
              _msg = "ErrorMessage.10000";
              _ok = false;
            }
            if ((double)value > _dataclass.BeamWidth + _eps)
            {
              _msg = "ErrorMessage.10003";
              _ok = false;
            }
            else
            {
              double _cd = _dataclass.BeamWidth - (double)value;
              if ((double)value + _cd > _dataclass.BeamWidth + _eps)
              {
                _msg = "ErrorMessage.10003";
                _ok = false;
              }
            }
          }
          break;

        case "CanalDistanceToBeamEdge3":
          // Only with two canals: the edge distance plus the canal axis distance must fit in the
          // beam width. E.g. beam 400 and axis 200 allow an edge of up to 200.
          if (_dataclass.CountOfCanals == Dormebex.PrefabConnection.PG_Data.eCountOfCanals.two)
          {
            if ((double)value < -_eps)
            {
              _msg = "ErrorMessage.10000";
              _ok = false;
            }
            if ((double)value + _dataclass.CanalAxisDistance > _dataclass.BeamWidth + _eps)
            {
              _msg = "ErrorMessage.10003";
              _ok = false;
            }
            else
            {
              double _cd = _dataclass.BeamWidth - _dataclass.CanalAxisDistance - (double)value;
              if ((double)value + _cd + _dataclass.CanalAxisDistance > _dataclass.BeamWidth + _eps)
              {
                _msg = "ErrorMessage.10003";
                _ok = false;
              }
            }
          }
          break;

        case "CanalAxisDistance":
          // Checked only with two canals. With one canal any axis distance passes.
          if (_dataclass.CountOfCanals == Dormebex.PrefabConnection.PG_Data.eCountOfCanals.two)
          {
            if ((double)value < -_eps)
            {
              _msg = "ErrorMessage.10000";
              _ok = false;
            }
            else
            {
              // Recomputes the edge distance as if the axis change were split evenly between both
              // edges, e.g. old axis 200, new 240, edge 100 gives 80 for edge 3.
              double _cd1 = ((double)_dataclass.CanalAxisDistance - (double)value) / 2;
              double _cd2 = _dataclass.CanalDistanceToBeamEdge3 + _cd1;
              // _cd3 is what remains on the opposite edge. Continuing the example with beam width
              // 400 gives 400 - 80 - 240 = 80, and the change fails if either edge would drop
              // below zero.
              double _cd3 = _dataclass.BeamWidth - _cd2 - (double)value;
              if (_cd2 < -_eps || _cd3 < -_eps)
              {
                _msg = "ErrorMessage.10003";
                _ok = false;
              }
            }
          }
          break;


        case "CanalDistanceToBeamEdge4":
          // Same bound as edge 3, applied to the opposite edge, and again only with two canals.
          if (_dataclass.CountOfCanals == Dormebex.PrefabConnection.PG_Data.eCountOfCanals.two)
          {
            if ((double)value < -_eps)
            {
              _msg = "ErrorMessage.10000";
              _ok = false;
            }
            else if ((double)value + _dataclass.CanalAxisDistance > _dataclass.BeamWidth + _eps)
            {
              _msg = "ErrorMessage.10003";
              _ok = false;
            }
            else
            {
              double _cd = _dataclass.BeamWidth - _dataclass.CanalAxisDistance - (double)value;
              if ((double)value + _cd + _dataclass.CanalAxisDistance > _dataclass.BeamWidth + _eps)
              {
                _msg = "ErrorMessage.10003";
                _ok = false;
              }
            }
          }
          break;
      }


      if (_ok)
        return true;

      else
      {
        args.Failure = true;
        // _msg holds a key, and the readable text comes from the string table. The type failure
        // above uses a literal text instead.
        args.Message = TalmeNex.PrefabConnection_StringTable.GetString(_msg);
        return false;
      }

    }// public bool isValid

  }
}
