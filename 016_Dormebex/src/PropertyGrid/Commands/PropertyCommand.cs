/*
 * Holds the display settings for one property in a property grid: its display text, its NameID
 * key, order, description, visibility and read-only flags, a type-description name, a pull-down
 * menu name with its item list, a list-view menu and UmrandStelle. Each constructor fills a
 * different subset, and fields it leaves alone keep their declared defaults. The richer
 * constructors and the copy constructor put the item list into a new array, so the command does
 * not share that array with the caller. ToString returns NameID, which PropertyCommands uses as
 * the lookup key. The TypeConverter attribute links the class to PropertyCommandConverter for
 * designer serialization.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.Windows.Forms;

using Dormebex.BeltaNo.ListViewMenu;

namespace Dormebex.PropertyGrid.Commands
{
   /// <summary>
   /// Summary description for PropertyCommand.
   /// </summary>
   [TypeConverter(typeof(PropertyCommandConverter))]
   public class PropertyCommand
	{
        #region Variable

         private bool _ReadOnly = false;
         /// <summary>
         /// Only the four-argument constructor and the copy constructor set this field, because
         /// ShowCheckBox has no setter.
         /// </summary>
         private bool _ShowCheckBox = false;
         private string[] _PDMenuList = null;
         private LViewMenu _LVMenuList = null;
         private int _UmrandStelle = 0;

        #endregion

        #region Property

         /// <summary>
         /// Has no setter, so the display text can only come from a constructor; without one it
         /// stays "Property Command".
         /// </summary>
         [
         Category("Property Name"),
         ]
        public string NameText
		{
			get
			{
                return def_NameText;
			}
		}

         [
         Category("Visibility"),
         ]
        public bool ReadOnly
		{
			get
			{
                return _ReadOnly;
			}
			set
			{
				_ReadOnly = value;
			}
		}

         [
         Category("Visibility"),
         ]
        public bool ShowCheckBox
		{
			get
			{
                return _ShowCheckBox;
			}
		}

         /// <summary>
         /// Acts as the command's key. ToString returns it, and both PropertyCommands lookups
         /// compare against ToString.
         /// </summary>
         [
         Category("Visibility"),
         ]
        public string NameID
        {
            get
            {
                return def_NameID;
            }
            set
            {
                def_NameID = value;
            }
        }

        [
        Category("Visibility"),
        ]
        public int PropertyOrder
        {
            get
            {
                return def_PropertyOrder;
            }
            set
            {
                def_PropertyOrder = value;
            }
        }

        [
        Category("Visibility"),
        ]
        public string Beschreibung
        {
            get
            {
                return def_Beschreibung;
            }
            set
            {
                def_Beschreibung = value;
            }
        }

        [
        Category("Visibility"),
        ]
        public string PDMenuName
        {
            get
            {
                return def_PDMenuName;
            }
            set
            {
                def_PDMenuName = value;
            }
        }

        /// <summary>
        /// The setter stores the caller's array reference as it is, unlike the constructors, which
        /// copy it into a new array.
        /// </summary>
        [
        Category("Visibility"),
        ]
        public string[] PDMenuList
        {
            get
            {
                return _PDMenuList;
            }
            set
            {
                _PDMenuList = value;
            }
        }

        [
        Category("Visibility"),
        ]
        public LViewMenu LVMenuList
        {
            get
            {
                return _LVMenuList;
            }
            set
            {
                _LVMenuList = value;
            }
        }

        [
        Category("Visibility"),
        ]
        public int UmrandStelle
        {
            get
            {
                return _UmrandStelle;
            }
            set
            {
                _UmrandStelle = value;
            }
        }

        [
        Category("Visibility"),
        ]
        public string TypeDescrName
        {
            get
            {
                return def_TypeDescrName;
            }
            set
            {
                def_TypeDescrName = value;
            }
        }


        [
        Category("Visibility"),
        ]
        public bool Visible
        {
            get
            {
                return def_Visible;
            }
            set
            {
                def_Visible = value;
            }
        }

        private bool def_Visible = true;
        /// <summary>
        /// -1 is what a command keeps when no constructor supplies an order value.
        /// </summary>
        private int def_PropertyOrder = -1;
        private string def_Beschreibung = String.Empty;
     private string def_NameText = "Property Command";
     private string def_NameID = String.Empty;
    private string def_TypeDescrName = String.Empty;
    private string def_PDMenuName = String.Empty;
   #endregion

        #region Konstruktoren


        public PropertyCommand()
        {
        }



     /// <summary>
     /// Sets only the display text. NameID stays String.Empty, so ToString returns "" and a lookup
     /// by this name in PropertyCommands finds nothing.
     /// </summary>
     public PropertyCommand(string Name)
        {
            def_NameText = Name;
        }
    

     /// <summary>
     /// PropertyCommandConverter serializes commands through this overload. NameID is set to Name
     /// here, so a command with NameText "Length" and NameID "len" comes back with NameID "Length".
     /// Every other field takes its declared default.
     /// </summary>
     public PropertyCommand(string Name, bool Visible, bool ReadOnly)
        {
            def_NameText = Name;
            def_Visible = Visible;
            _ReadOnly = ReadOnly;
            def_NameID = Name;
        }

     public PropertyCommand(string Name, bool Visible, bool ReadOnly, bool ShowCheckBox)
        {
            def_NameText = Name;
            def_Visible = Visible;
            _ReadOnly = ReadOnly;
            _ShowCheckBox = ShowCheckBox;
            def_NameID = Name;
        }
        /// <summary>
        /// ShowCheckBox stays false, UmrandStelle is reset to 0 and LVMenuList is left null. Only
        /// PDList is taken over, and it is copied element by element.
        /// </summary>
        public PropertyCommand(string Name, string NameID, bool Visible, bool ReadOnly, int proporder, string beschr, string DescName, string PDName, string[] PDList)
        {
            def_NameText = Name;
            def_NameID = NameID;
            def_Visible = Visible;
            _ReadOnly = ReadOnly;
            def_PropertyOrder = proporder;
            def_Beschreibung = beschr;
            def_TypeDescrName = DescName;
            def_PDMenuName = PDName;
            _UmrandStelle = 0;
            if (PDList != null)
            {
                // Puts the items into a new array, so later changes to the caller's array do not
                // reach this command. A null PDList stays null rather than becoming an empty
                // array.
                _PDMenuList = new String[PDList.Length];
                for (int i = 0; i < PDList.Length; i++)
                {
                    _PDMenuList[i] = PDList[i];
                }
            }
            else
            {
                _PDMenuList = null;
            }
            _LVMenuList = null;
        }

        public PropertyCommand(string Name, string NameID, bool Visible, bool ReadOnly, int proporder, string beschr, string DescName, string PDName, string[] PDList, LViewMenu LVList)
        {
            def_NameText = Name;
            def_NameID = NameID;
            def_Visible = Visible;
            _ReadOnly = ReadOnly;
            def_PropertyOrder = proporder;
            def_Beschreibung = beschr;
            def_TypeDescrName = DescName;
            def_PDMenuName = PDName;
            _UmrandStelle = 0;
            if (PDList != null)
            {
                _PDMenuList = new String[PDList.Length];
                for (int i = 0; i < PDList.Length; i++)
                {
                    _PDMenuList[i] = PDList[i];
                }
            }
            else
            {
                _PDMenuList = null;
            }
            if (LVList != null)
            {
                // Passes the given menu to the LViewMenu(LViewMenu) constructor instead of storing
                // the caller's reference.
                _LVMenuList = new LViewMenu(LVList);
            }
            else
            {
                _LVMenuList = null;
            }
        }


        /// <summary>
        /// The chained constructor sets _UmrandStelle to 0 first, and this body then overwrites it
        /// with umrst.
        /// </summary>
        public PropertyCommand(string Name, string NameID, bool Visible, bool ReadOnly, int proporder, string beschr, string DescName, string PDName, string[] PDList, LViewMenu LVList , int umrst)
            :
            this(Name, NameID, Visible, ReadOnly, proporder, beschr, DescName, PDName, PDList, LVList)
        {
            _UmrandStelle = umrst;
        }

        /// <summary>
        /// Copies every field from pc, which must not be null. The item array is copied into a new
        /// array, and the list-view menu is rebuilt through its LViewMenu constructor.
        /// </summary>
        public PropertyCommand(PropertyCommand pc)
        {
            def_NameText = pc.NameText;
            def_NameID = pc.NameID;
            def_Visible = pc.Visible;
            _ReadOnly = pc.ReadOnly;
            _ShowCheckBox = pc._ShowCheckBox;
            def_PropertyOrder = pc.PropertyOrder;
            def_Beschreibung = pc.Beschreibung;
            def_TypeDescrName = pc.TypeDescrName;
            def_PDMenuName = pc.PDMenuName;
            _UmrandStelle = pc.UmrandStelle;
            if (pc.PDMenuList != null)
            {
                _PDMenuList = new String[pc.PDMenuList.Length];
                for (int i = 0; i < pc.PDMenuList.Length; i++)
                {
                    _PDMenuList[i] = pc.PDMenuList[i];
                }
            }
            else
            {
                _PDMenuList = null;
            }
            if (pc.LVMenuList != null)
            {
                _LVMenuList = new LViewMenu(pc.LVMenuList);
            }
            else
            {
                _LVMenuList = null;
            }
        }
        #endregion

		/// <summary>
		/// Returns NameID, not NameText. Collection lookups and NameFuerTypeDescription depend on
		/// this.
		/// </summary>
		public override string ToString() {
                return this.NameID;
		}

   }
}
