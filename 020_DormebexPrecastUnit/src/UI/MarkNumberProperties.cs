/*
 * Edits the mark-number settings held by the native layout library: the kind of number, the
 * numbering mode, a start number and an element type. UpdateData(false) copies all four from
 * native getters into properties, and UpdateData(true) writes them back in the same order. The
 * nested converters give each enum localized display names from the string table. The element-type
 * converter offers only the types the native side reports as selectable. Setting Art toggles the
 * visibility of the Modus row through the command registered in the constructor.
 */
using System.ComponentModel;
using System.Runtime.InteropServices;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using ElsatraTC = Dormebex.TypeConverters;

namespace Dormebex.PrecastUnit.UI
{
    /// <summary>
    /// Display names and descriptions come from the same string table that Resources loads, and
    /// properties are not sorted alphabetically.
    /// </summary>
    [GlobalizedType(BaseName = "PeldaNix_StringTable",Properties_Sort=false)]
    public class MarkNumberProperties : Dormebex.DordaVik.PG_Data.PG_BaseClass, Dormebex.PrecastUnit.Supplement.UI.IDialogDataExchange
    {
        /// <summary>
        /// These integer values are what the native getters and setters exchange; Art 0 is the only
        /// value that keeps Modus visible.
        /// </summary>
        [TypeConverter(typeof(Converter_MarkNumberArt))]
        public enum EMarkNumberArt:int { NmFtVerPosArt_PosNr=(int)0,NmFtVerPosArt_FertigteilID=(int)1 };
        [TypeConverter(typeof(Converter_MarkNumberModus))]
        public enum EMarkNumberModus:int { NmFtPosNrModus_Aufsteigend=(int)0,NmFtPosNrModus_GleicheNr = (int)1 ,NmFtPosNrModus_Ident=(int)2};
        
        /// <summary>
        /// Each value is passed as-is to isElementSelectable and setMarkNumberElement, and the same
        /// numbers are repeated as literals in the converter constructor, so the two places must
        /// change together.
        /// </summary>
        [TypeConverter(typeof(Converter_MarkNumberElementType))]
        public enum EMarkNumberElementType
        {
             slabs = 14020
            ,walls = 14030
            ,spu_column = 210709  /* "IDS_SPU_COLUMN" */
            ,spu_foundation = 472853  /* "IDS_SPU_FOUNDATION" */
            ,spu_beam = 59586325  /* "IDS_SPU_BEAM" */
            ,spu_binder = 65943317  /* "IDS_SPU_BINDER" */
            ,spu_stair = 4798229  /* "IDS_SPU_STAIR" */
            ,spu_wall = 79637  /* "IDS_SPU_WALL" */
            ,spu_slab = 276245  /* "IDS_SPU_SLAB" */
            ,spu_other = 14101	/* "IDS_SPU_OTHER" */
        };

        class Converter_MarkNumberArt : ElsatraTC.Converter_EnumString
        {
            public Converter_MarkNumberArt() : base(typeof(EMarkNumberArt))
            {
                addPair(EMarkNumberArt.NmFtVerPosArt_PosNr, Supplement.UI.Resources.getString("MARKNUMBER_POSNR"));
                addPair(EMarkNumberArt.NmFtVerPosArt_FertigteilID, Supplement.UI.Resources.getString("MARKNUMBER_FERTIGTEIL_ID"));
            }
        }
        class Converter_MarkNumberModus : ElsatraTC.Converter_EnumString
        {
            public Converter_MarkNumberModus()
                : base(typeof(EMarkNumberModus))
            {
                addPair(EMarkNumberModus.NmFtPosNrModus_Aufsteigend, Supplement.UI.Resources.getString("MARKNUMBER_ASCENDING"));
                addPair(EMarkNumberModus.NmFtPosNrModus_GleicheNr, Supplement.UI.Resources.getString("MARKNUMBER_EQUALLY"));
                addPair(EMarkNumberModus.NmFtPosNrModus_Ident, Supplement.UI.Resources.getString("MARKNUMBER_IDENTICAL"));
            }
        }
        /// <summary>
        /// Builds the list of offered values at construction, adding each type in declaration order
        /// only if the native check accepts it.
        /// </summary>
        class Converter_MarkNumberElementType : ElsatraTC.Converter_EnumString
        {
            [DllImport("clLayout2000.dll", EntryPoint = "?isElementSelectable@CMarkNumberEntry@@SA_NH@Z", CallingConvention = CallingConvention.Cdecl)]
            [return: MarshalAs(UnmanagedType.I1)]
            static extern bool isElementSelectable(int value);

            /// <summary>
            /// This stays null until the first Add, and grows by one element per accepted type.
            /// </summary>
            EMarkNumberElementType[] m_SVC;
            public Converter_MarkNumberElementType() : base(typeof(EMarkNumberElementType))
            {
                if (isElementSelectable(14020)) Add(EMarkNumberElementType.slabs, Supplement.UI.Resources.getString("MARKNUMBER_SLAB"));
                if (isElementSelectable(14030)) Add(EMarkNumberElementType.walls, Supplement.UI.Resources.getString("MARKNUMBER_WALL"));
                if (isElementSelectable(210709)) Add(EMarkNumberElementType.spu_column,            Supplement.UI.Resources.getString("IDS_SPU_COLUMN")             );
                if (isElementSelectable(472853)) Add(EMarkNumberElementType.spu_foundation,        Supplement.UI.Resources.getString("IDS_SPU_FOUNDATION")         );
                if (isElementSelectable(59586325)) Add(EMarkNumberElementType.spu_beam,              Supplement.UI.Resources.getString("IDS_SPU_BEAM")               );
                if (isElementSelectable(65943317)) Add(EMarkNumberElementType.spu_binder,            Supplement.UI.Resources.getString("IDS_SPU_BINDER")             );
                if (isElementSelectable(4798229)) Add(EMarkNumberElementType.spu_stair,             Supplement.UI.Resources.getString("IDS_SPU_STAIR")              );
                if (isElementSelectable(79637)) Add(EMarkNumberElementType.spu_wall,              Supplement.UI.Resources.getString("IDS_SPU_WALL")               );
                if (isElementSelectable(276245)) Add(EMarkNumberElementType.spu_slab,              Supplement.UI.Resources.getString("IDS_SPU_SLAB")               );
                if (isElementSelectable(14101)) Add(EMarkNumberElementType.spu_other,              Supplement.UI.Resources.getString("IDS_SPU_OTHER"));
            }
            /// <summary>
            /// Copies the current list into an array one element longer and appends the value: with
            /// two entries held, a new array of three is made. It then registers the display text.
            /// </summary>
            void Add(EMarkNumberElementType value, string description)
            {
                int iUbound = 0;
                if (m_SVC != null)
                {
                    iUbound = m_SVC.Length;
                }

                EMarkNumberElementType[] svc = new EMarkNumberElementType[iUbound + 1];
                for (int i = 0; i < iUbound; i++)
                {
                    svc[i] = m_SVC[i];
                }
                svc[iUbound] = value;
                m_SVC = svc;
                addPair(value, description);
            }
            /// <summary>
            /// Returning the filtered array, instead of every enum member, restricts the grid
            /// drop-down to selectable element types.
            /// </summary>
            public override System.ComponentModel.TypeConverter.StandardValuesCollection GetStandardValues(System.ComponentModel.ITypeDescriptorContext context)
            {
                return new System.ComponentModel.TypeConverter.StandardValuesCollection(m_SVC);
            }
        } // class Converter_MarkNumberElementType

        /// <summary>
        /// Registers a validation rule for Number with bounds 1 and 99999999, and a command entry
        /// for Modus. The Art setter relies on that entry existing, because it indexes
        /// PropertyCommands["Modus"].
        /// </summary>
        public MarkNumberProperties()
        {
            PropertyValidationCommands.Add(new PropertyValidationCommand("Number", true, 1, true, 99999999.0));
            PropertyCommands.Add(new PropertyCommand("Modus", true, false));
        }

        /// <summary>
        /// Both branches return true; the flag only chooses the direction of the copy.
        /// </summary>
        public bool UpdateData(bool bSaveAndValidate)
        {
            if (!bSaveAndValidate)
            {
                // Art is assigned through its setter, so loading also refreshes whether Modus is
                // shown.
                Art = (EMarkNumberArt)getMarkNumberArt();
                Modus = (EMarkNumberModus)getMarkNumberModus();
                Number = getMarkNumber();
                ElementType = (EMarkNumberElementType)getMarkNumberElement();
                return true;
            }
            else
            {
                setMarkNumberArt((int)Art);
                setMarkNumberModus((int)Modus);
                setMarkNumber(Number);
                setMarkNumberElement((int)ElementType);
                return true;
            }
        }

        EMarkNumberArt m_Art;
        [PropertyOrder(0)]
        [GlobalizedProperty(DisplayNameId = "MARK_NUMBER_ART", DescriptionId = "MARK_NUMBER_ART_DESCRIPTION")]
        public EMarkNumberArt Art
        {
            get { return m_Art; }
            set { m_Art = value;
            // Modus is visible only for NmFtVerPosArt_PosNr: loading Art as 1
            // (NmFtVerPosArt_FertigteilID) hides the Modus row.
            PropertyCommands["Modus"].Visible = (m_Art==EMarkNumberArt.NmFtVerPosArt_PosNr);
            }
        }

        EMarkNumberModus m_Modus;
        [GlobalizedProperty(DisplayNameId = "MARK_NUMBER_MODUS", DescriptionId = "MARK_NUMBER_MODUS_DESCRIPTION")]
        [PropertyOrder(1)]
        public EMarkNumberModus Modus
        {
            get { return m_Modus; }
            set { m_Modus = value; }
        }

        int m_Number;
        [PropertyOrder(2)]
        [GlobalizedProperty(DisplayNameId = "MARK_NUMBER_NUMBER", DescriptionId = "MARK_NUMBER_NUMBER_DESCRIPTION")]
        public int Number
        {
            get { return m_Number; }
            set { m_Number = value; }
        }

        EMarkNumberElementType m_ElementTyp;
        [GlobalizedProperty(DisplayNameId = "MARK_NUMBER_TYPE", DescriptionId = "MARK_NUMBER_TYPE_DESCRIPTION")]
        [PropertyOrder(3)]
        public EMarkNumberElementType ElementType
        {
            get { return m_ElementTyp; }
            set { m_ElementTyp = value; }
        }

        #region DLL-Funcs
        /// <summary>
        /// These static native entries hold the current mark-number state that UpdateData reads and
        /// writes one value at a time.
        /// </summary>
        [DllImport("clLayout2000.dll", EntryPoint = "?getMarkNumberArt@CMarkNumberEntry@@SAHXZ")]
        private static extern int getMarkNumberArt();

        [DllImport("clLayout2000.dll", EntryPoint = "?getMarkNumberModus@CMarkNumberEntry@@SAHXZ")]
        private static extern int getMarkNumberModus();

        [DllImport("clLayout2000.dll", EntryPoint = "?getMarkNumber@CMarkNumberEntry@@SAHXZ")]
        private static extern int getMarkNumber();

        [DllImport("clLayout2000.dll", EntryPoint = "?getMarkNumberElement@CMarkNumberEntry@@SAHXZ")]
        private static extern int getMarkNumberElement();

        [DllImport("clLayout2000.dll", EntryPoint = "?setMarkNumberArt@CMarkNumberEntry@@SAXH@Z", CallingConvention = CallingConvention.Cdecl)]
        private static extern void setMarkNumberArt(int value);

        [DllImport("clLayout2000.dll", EntryPoint = "?setMarkNumberModus@CMarkNumberEntry@@SAXH@Z", CallingConvention = CallingConvention.Cdecl)]
        private static extern void setMarkNumberModus(int value);

        [DllImport("clLayout2000.dll", EntryPoint = "?setMarkNumber@CMarkNumberEntry@@SAXH@Z", CallingConvention = CallingConvention.Cdecl)]
        private static extern void setMarkNumber(int value);

        [DllImport("clLayout2000.dll", EntryPoint = "?setMarkNumberElement@CMarkNumberEntry@@SAXH@Z", CallingConvention = CallingConvention.Cdecl)]
        private static extern void setMarkNumberElement(int value);
        #endregion
    }
    
}
