/*
 * Copies wall-panel settings between native memory blocks, reached through static pointers, and
 * the managed dialog data objects held by a WallPanelDLGNew. Every exchange method takes an iken
 * flag: 0 reads native fields into the dialog objects, and any other value writes the dialog
 * values back into native memory. Native fields are reached by fixed byte or element offsets
 * rather than member names, and each anchor record goes through InsertExchange, which moves one
 * address plus three positions and three rotations. The caller must set the static pointers before
 * an exchange; most methods skip their work when their pointer or dialog sub-object is null, while
 * the EBT helpers rely on WallInserts having checked m_pWallInserts. Layer attributes go through
 * SteelProfile_Work, whose static m_FtLayer is set immediately before each WallLayerAttributes
 * call.
 */
using System;
using System.Threading;
using Dormebex.FertigteileGUI;
using Dormebex.FertigteileGUI.WallPanelGUI;
using Dormebex.FertigteileGUI.PG_Data;
using Dormebex.Interfaces;

namespace WallPanelExports {
    unsafe partial class WallPanel_Work
        {
        // Global Data 
        public static AutoResetEvent m_autoEvent = null;

        public static int m_ReturnValue = 0;
        public static ElsatraGUIParameter* m_pParameter = null;
        /// <summary>
        /// Native wall design block. WalldesignAttributes addresses it by byte offsets 192 to 264,
        /// and WallParamAttributesDataExchange walks its m_WallDiff element list. WallInserts also
        /// requires it to be non-null before touching the insert rules.
        /// </summary>
        unsafe public static NmFtWallDesignAttributes* m_pWallDesignAttributes = null;
        /// <summary>
        /// One native layer pointer per dialog layer page: Massiv, the three sandwich layers (sich,
        /// daemm, unsicht), Sockel and Vorsatz. WallLayerAtributesDataExchange passes each non-null
        /// one to SteelProfile_Work and skips null ones.
        /// </summary>
        unsafe public static NmFtWallLayerAttributes* m_pWallLayer_Massiv = null;
        unsafe public static NmFtWallLayerAttributes* m_pWallLayer_sandwich_sich = null;
        unsafe public static NmFtWallLayerAttributes* m_pWallLayer_sandwich_daemm = null;
        unsafe public static NmFtWallLayerAttributes* m_pWallLayer_sandwich_unsicht = null;
        unsafe public static NmFtWallLayerAttributes* m_pWallLayer_sockel = null;
        unsafe public static NmFtWallLayerAttributes* m_pWallLayer_vorsatz = null;
        /// <summary>
        /// Native insert-rules block, addressed only by byte and Int32 offsets. Anchor records are
        /// 72 bytes long. Massiv/Sandwich wall records start at byte 8, and their column
        /// counterparts lie 576 bytes later, from byte 584. Vorsatz records start at byte 1448 and
        /// Sockel records at byte 1808.
        /// </summary>
        unsafe public static NmFtWallInsertsCalcRules_WaTa* m_pWallInserts = null;
        /// <summary>
        /// Read and written only by WallAbstHuelsen: two doubles in its first 16 bytes and Int32
        /// slots 4, 14 and 15.
        /// </summary>
        unsafe public static ELSATRA_HUELSEN_ABSTURZ_PARAM* m_pWallHuelsen = null;
        /// <summary>
        /// Single element used by WallElementAttributesDataExchange. Its Int32 at byte 76 selects
        /// which of the cases 60 to 63 runs.
        /// </summary>
        unsafe public static NmFtWallElementAttributes* m_pWallElementAttributes = null;

        public static WallPanelDialogType m_pDlg_Type = 0;
        public static ElementType m_pElementType = 0;
        public static FertigteilType m_pFertigteilType = 0;
        public static int m_Modifikation = 0;

        /// <summary>
        /// Has an empty body, so calling it changes no static state.
        /// </summary>
        public static void ClassesInit()
	    {
        }

        /// <summary>
        /// Exchanges the sleeve settings of WandAbsturzHuelsen with the native block behind
        /// m_pWallHuelsen. iken 0 copies native to dialog, and any other value copies dialog to
        /// native.
        /// </summary>
        unsafe public static void WallAbstHuelsen(WallPanelDLGNew pDlg, Int32 iken)
        {
            // With no native block set, the call does nothing in either direction.
            if (m_pWallHuelsen != null)
            {
                PG_WandAbsturzHuelsen_Data p;
                // Both the dialog data and its WandAbsturzHuelsen object must exist; otherwise
                // nothing is copied.
                if (pDlg.m_wallAbHuelsenDlg_Data != null && pDlg.m_wallAbHuelsenDlg_Data.WandAbsturzHuelsen != null)
                {
                    p = pDlg.m_wallAbHuelsenDlg_Data.WandAbsturzHuelsen;
                    if (iken == 0)
                    {
                        // Int32 index 4 is byte 16, so Side sits right after the two doubles at
                        // bytes 0 and 8. Slots 14 and 15 are bytes 56 and 60.
                        p.Side = *((Int32*)m_pWallHuelsen + 4);
                        // Datei and Eintrag are stored signed and exposed as uint. In the default
                        // unchecked context a stored -1 becomes 4294967295, and the write branch
                        // casts back to the same bits.
                        p.HuelsenAbsturzEBT.Datei = (uint)(*((Int32*)m_pWallHuelsen + 14));
                        p.HuelsenAbsturzEBT.Eintrag = (uint)(*((Int32*)m_pWallHuelsen + 15));
                        // Double index 0 is byte 0 and index 1 is byte 8, the same slots the write
                        // branch fills.
                        p.Distance_From_Top = *((Double*)m_pWallHuelsen + 0);
                        p.Distance_Between = *((Double*)m_pWallHuelsen + 1);
                    }
                    else
                    {
                        *((Int32*)m_pWallHuelsen + 4) = p.Side;
                        *((Int32*)m_pWallHuelsen + 14) = (int)p.HuelsenAbsturzEBT.Datei;
                        *((Int32*)m_pWallHuelsen + 15) = (int)p.HuelsenAbsturzEBT.Eintrag;
                        *((Double*)m_pWallHuelsen + 0) = (double)p.Distance_From_Top;
                        *((Double*)m_pWallHuelsen + 1) = (double)p.Distance_Between;
                    }
                }
            }
        }

        /// <summary>
        /// Moves one anchor record between a dialog fixture object and a native insert record. The
        /// record's address starts at byte 8, the rotations are doubles 3 to 5 (bytes 24 to 40),
        /// and the position is doubles 6 to 8 (bytes 48 to 64), so each record ends at byte 72. The
        /// EBT helpers step through consecutive records 72 bytes apart. iken 0 reads, and any other
        /// value writes.
        /// </summary>
        unsafe public static void InsertExchange(PG_InputFixtureLage_Data dlg_Insert, NmFtWallInsert_WaTa* pInsert, Int32 iken)
        {
            // Each branch checks both arguments itself, so a null dialog object or record pointer
            // leaves the other side unchanged.
            if (iken == 0)
            {
                if (dlg_Insert != null && pInsert != null)
                {
                    // The pointer is only moved 8 bytes and reinterpreted. The NmFtWallInsert_WaTa
                    // type is a vehicle for the cast to NmBtAddress on the next lines.
                    NmFtWallInsert_WaTa* p = (NmFtWallInsert_WaTa*)((byte*)pInsert + 8);
                    // DateiPtr and EintragPtr give the two parts of the address. Each is read as
                    // an Int32 and cast to uint, so negative stored values wrap rather than fail.
                    dlg_Insert.Datei = (uint)(*((Int32*)((NmBtAddress*)p)->DateiPtr()));
                    dlg_Insert.Eintrag = (uint)(*((Int32*)((NmBtAddress*)p)->EintragPtr()));
                    // Doubles 6, 7 and 8 are bytes 48, 56 and 64 of the record.
                    dlg_Insert.Lage.X = *((Double*)pInsert + 6);
                    dlg_Insert.Lage.Y = *((Double*)pInsert + 7);
                    dlg_Insert.Lage.Z = *((Double*)pInsert + 8);
                    // Doubles 3, 4 and 3 + 2 = 5 are bytes 24, 32 and 40. The rotation triple
                    // precedes the position triple in memory even though it is assigned after it.
                    dlg_Insert.Lage.RotationX = *((Double*)pInsert + 3);
                    dlg_Insert.Lage.RotationY = *((Double*)pInsert + 4);
                    dlg_Insert.Lage.RotationZ = *((Double*)pInsert + 3 + 2);
                }
            }
            else
            {
                // Writes the same slots the read branch reads, so a read followed by a write with
                // unchanged dialog values leaves the record bit-identical apart from the
                // Int32/uint casts.
                if (dlg_Insert != null && pInsert != null)
                {
                    // Same 8-byte offset as the read branch. The IsEmpty checks in
                    // EBTDataExchangeForMassivOrSandwich test exactly this address after it is
                    // written here.
                    NmFtWallInsert_WaTa* p = (NmFtWallInsert_WaTa*)((byte*)pInsert + 8);
                    *((Int32*)((NmBtAddress*)p)->DateiPtr()) = (int)dlg_Insert.Datei;
                    *((Int32*)((NmBtAddress*)p)->EintragPtr()) = (int)dlg_Insert.Eintrag;
                    *((Double*)pInsert + 6) = dlg_Insert.Lage.X;
                    *((Double*)pInsert + 7) = dlg_Insert.Lage.Y;
                    *((Double*)pInsert + 8) = dlg_Insert.Lage.Z;
                    *((Double*)pInsert + 3) = dlg_Insert.Lage.RotationX;
                    *((Double*)pInsert + 4) = dlg_Insert.Lage.RotationY;
                    *((Double*)pInsert + 3 + 2) = dlg_Insert.Lage.RotationZ;
                }
            }
        }

        /// <summary>
        /// Exchanges the seven standard-element anchor kinds, each with one wall record and one
        /// column record, plus the enable flag stored inside each record. It does not test
        /// m_pWallInserts itself and relies on WallInserts having done so.
        /// </summary>
        unsafe public static void EBTDataExchangeForMassivOrSandwich(PG_WandTafelEBT_Data pg_WandTafelEBT_Data, Int32 iken)
        {
            // WallInserts passes null when the dialog has no GlobalEBT_Data, which makes this a
            // no-op.
            if (pg_WandTafelEBT_Data != null)
            {
                // iken 0 reads native to dialog, and anything else writes dialog to native.
                if (iken == 0)
                {
                    // Only a stored 1 counts as true; 0, 2 or -1 all read as false. Int32 index 3
                    // is byte 12, offset 4 inside the wall record at byte 8.
                    pg_WandTafelEBT_Data.bLowerAnchorStdEle = (*((Int32*)m_pWallInserts + 3) == 1) ? true : false;
                    // The dialog has one checkbox per anchor kind, so it is on if either the wall
                    // flag or the column flag is set. Int32 index 147 is byte 588, offset 4 inside
                    // the column record at byte 584.
                    if (pg_WandTafelEBT_Data.bLowerAnchorStdEle == false)
                    {
                        pg_WandTafelEBT_Data.bLowerAnchorStdEle = (*((Int32*)m_pWallInserts + 147) == 1) ? true : false;
                    }
                    // The wall record at byte 8 and the column record at byte 584 are 576 bytes,
                    // eight 72-byte records, apart. The same gap holds for every pair below.
                    InsertExchange(pg_WandTafelEBT_Data.LowerAnchorStdEle_Wall, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 8), 0);
                    InsertExchange(pg_WandTafelEBT_Data.LowerAnchorStdEle_Column, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 584), 0);

                    // Each following anchor kind moves 18 Int32s (72 bytes): flags 21 and 165 are
                    // 3 + 18 and 147 + 18, and the records are at 80 and 656.
                    pg_WandTafelEBT_Data.bUpperAnchorStdEleColInside = (*((Int32*)m_pWallInserts + 21) == 1) ? true : false;
                    if (pg_WandTafelEBT_Data.bUpperAnchorStdEleColInside == false)
                    {
                        pg_WandTafelEBT_Data.bUpperAnchorStdEleColInside = (*((Int32*)m_pWallInserts + 165) == 1) ? true : false;
                    }
                    // 80 = 8 + 72 and 656 = 584 + 72, the second wall and column records.
                    InsertExchange(pg_WandTafelEBT_Data.UpperAnchorStdEleColInside_Wall, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 80), 0);
                    InsertExchange(pg_WandTafelEBT_Data.UpperAnchorStdEleColInside_Column, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 656), 0);

                    // Third kind: flags 39 and 183, which are bytes 156 and 732, offset 4 in the
                    // records at 152 and 728.
                    pg_WandTafelEBT_Data.bUpperAnchorStdEleColEdge = (*((Int32*)m_pWallInserts + 39) == 1) ? true : false;
                    if (pg_WandTafelEBT_Data.bUpperAnchorStdEleColEdge == false)
                    {
                        pg_WandTafelEBT_Data.bUpperAnchorStdEleColEdge = (*((Int32*)m_pWallInserts + 183) == 1) ? true : false;
                    }
                    InsertExchange(pg_WandTafelEBT_Data.UpperAnchorStdEleColEdge_Wall, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 152), 0);
                    InsertExchange(pg_WandTafelEBT_Data.UpperAnchorStdEleColEdge_Column, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 728), 0);

                    // Fourth kind: flags 57 and 201, inside the records at 224 and 800.
                    pg_WandTafelEBT_Data.bUppermostAnchorStdEleColFacade = (*((Int32*)m_pWallInserts + 57) == 1) ? true : false;
                    if (pg_WandTafelEBT_Data.bUppermostAnchorStdEleColFacade == false)
                    {
                        pg_WandTafelEBT_Data.bUppermostAnchorStdEleColFacade = (*((Int32*)m_pWallInserts + 201) == 1) ? true : false;
                    }
                    InsertExchange(pg_WandTafelEBT_Data.UppermostAnchorStdEleColFacade_Wall, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 224), 0);
                    InsertExchange(pg_WandTafelEBT_Data.UppermostAnchorStdEleColFacade_Column, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 800), 0);

                    // Fifth kind: flags 75 and 219, inside the records at 296 and 872.
                    pg_WandTafelEBT_Data.bUppermostAnchorStdEleColEdgeTooth = (*((Int32*)m_pWallInserts + 75) == 1) ? true : false;
                    if (pg_WandTafelEBT_Data.bUppermostAnchorStdEleColEdgeTooth == false)
                    {
                        pg_WandTafelEBT_Data.bUppermostAnchorStdEleColEdgeTooth = (*((Int32*)m_pWallInserts + 219) == 1) ? true : false;
                    }
                    InsertExchange(pg_WandTafelEBT_Data.UppermostAnchorStdEleColEdgeTooth_Wall, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 296), 0);
                    InsertExchange(pg_WandTafelEBT_Data.UppermostAnchorStdEleColEdgeTooth_Column, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 872), 0);

                    // Sixth kind: flags 93 and 237, inside the records at 368 and 944.
                    pg_WandTafelEBT_Data.bUppermostAnchorStdEleColEdge = (*((Int32*)m_pWallInserts + 93) == 1) ? true : false;
                    if (pg_WandTafelEBT_Data.bUppermostAnchorStdEleColEdge == false)
                    {
                        pg_WandTafelEBT_Data.bUppermostAnchorStdEleColEdge = (*((Int32*)m_pWallInserts + 237) == 1) ? true : false;
                    }
                    InsertExchange(pg_WandTafelEBT_Data.UppermostAnchorStdEleColEdge_Wall, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 368), 0);
                    InsertExchange(pg_WandTafelEBT_Data.UppermostAnchorStdEleColEdge_Column, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 944), 0);

                    // Seventh kind: flags 111 and 255, inside the records at 440 and 1016.
                    pg_WandTafelEBT_Data.bUppermostAnchorStdEleColMainTooth = (*((Int32*)m_pWallInserts + 111) == 1) ? true : false;
                    if (pg_WandTafelEBT_Data.bUppermostAnchorStdEleColMainTooth == false)
                    {
                        pg_WandTafelEBT_Data.bUppermostAnchorStdEleColMainTooth = (*((Int32*)m_pWallInserts + 255) == 1) ? true : false;
                    }
                    InsertExchange(pg_WandTafelEBT_Data.UppermostAnchorStdEleColMainTooth_Wall, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 440), 0);
                    InsertExchange(pg_WandTafelEBT_Data.UppermostAnchorStdEleColMainTooth_Column, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 1016), 0);

                    // Eighth kind: flags 129 and 273, inside the records at 512 and 1088. The last
                    // column record ends at byte 1160.
                    pg_WandTafelEBT_Data.bUppermostAnchorStdEleColMain = (*((Int32*)m_pWallInserts + 129) == 1) ? true : false;
                    if (pg_WandTafelEBT_Data.bUppermostAnchorStdEleColMain == false)
                    {
                        pg_WandTafelEBT_Data.bUppermostAnchorStdEleColMain = (*((Int32*)m_pWallInserts + 273) == 1) ? true : false;
                    }
                    InsertExchange(pg_WandTafelEBT_Data.UppermostAnchorStdEleColMain_Wall, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 512), 0);
                    InsertExchange(pg_WandTafelEBT_Data.UppermostAnchorStdEleColMain_Column, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 1088), 0);
                }
                else
                {
                    *((Int32*)m_pWallInserts + 3) = (pg_WandTafelEBT_Data.bLowerAnchorStdEle == true) ? 1 : 0;
                    *((Int32*)m_pWallInserts + 147) = (pg_WandTafelEBT_Data.bLowerAnchorStdEle == true) ? 1 : 0;
                    // Both flags were just set from the one dialog bool. The records are written
                    // next, and the flags are checked only afterwards, so the checks see the
                    // freshly written addresses.
                    InsertExchange(pg_WandTafelEBT_Data.LowerAnchorStdEle_Wall, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 8), (int)iken);
                    InsertExchange(pg_WandTafelEBT_Data.LowerAnchorStdEle_Column, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 584), (int)iken);
                    // A set flag is cleared when the record's address is empty. Int32 index 4 is
                    // byte 16, which is the wall record at 8 plus InsertExchange's address offset
                    // of 8. The dialog bool itself stays true.
                    if ((*((Int32*)m_pWallInserts + 3) != 0) && (((NmBtAddress*)((Int32*)m_pWallInserts + 4))->IsEmpty() != 0))
                    {
                        *((Int32*)m_pWallInserts + 3) = 0;
                    }
                    // Column counterpart: Int32 index 148 is byte 592, which is 584 + 8, the
                    // column record's address.
                    if ((*((Int32*)m_pWallInserts + 147) != 0) && (((NmBtAddress*)((Int32*)m_pWallInserts + 148))->IsEmpty() != 0))
                    {
                        *((Int32*)m_pWallInserts + 147) = 0;
                    }

                    *((Int32*)m_pWallInserts + 21) = (pg_WandTafelEBT_Data.bUpperAnchorStdEleColInside == true) ? 1 : 0;
                    *((Int32*)m_pWallInserts + 165) = (pg_WandTafelEBT_Data.bUpperAnchorStdEleColInside == true) ? 1 : 0;
                    // Second kind, written with the same set, write, then clear order as the
                    // first.
                    InsertExchange(pg_WandTafelEBT_Data.UpperAnchorStdEleColInside_Wall, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 80), (int)iken);
                    InsertExchange(pg_WandTafelEBT_Data.UpperAnchorStdEleColInside_Column, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 656), (int)iken);
                    // Address index 22 is byte 88, which is 80 + 8.
                    if ((*((Int32*)m_pWallInserts + 21) != 0) && (((NmBtAddress*)((Int32*)m_pWallInserts + 22))->IsEmpty() != 0))
                    {
                        *((Int32*)m_pWallInserts + 21) = 0;
                    }
                    // Address index 166 is byte 664, which is 656 + 8.
                    if ((*((Int32*)m_pWallInserts + 165) != 0) && (((NmBtAddress*)((Int32*)m_pWallInserts + 166))->IsEmpty() != 0))
                    {
                        *((Int32*)m_pWallInserts + 165) = 0;
                    }

                    *((Int32*)m_pWallInserts + 39) = (pg_WandTafelEBT_Data.bUpperAnchorStdEleColEdge == true) ? 1 : 0;
                    *((Int32*)m_pWallInserts + 183) = (pg_WandTafelEBT_Data.bUpperAnchorStdEleColEdge == true) ? 1 : 0;
                    // Third kind: records at 152 and 728, with addresses checked at Int32 40 and
                    // 184.
                    InsertExchange(pg_WandTafelEBT_Data.UpperAnchorStdEleColEdge_Wall, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 152), (int)iken);
                    InsertExchange(pg_WandTafelEBT_Data.UpperAnchorStdEleColEdge_Column, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 728), (int)iken);
                    if ((*((Int32*)m_pWallInserts + 39) != 0) && (((NmBtAddress*)((Int32*)m_pWallInserts + 40))->IsEmpty() != 0))
                    {
                        *((Int32*)m_pWallInserts + 39) = 0;
                    }
                    if ((*((Int32*)m_pWallInserts + 183) != 0) && (((NmBtAddress*)((Int32*)m_pWallInserts + 184))->IsEmpty() != 0))
                    {
                        *((Int32*)m_pWallInserts + 183) = 0;
                    }

                    *((Int32*)m_pWallInserts + 57) = (pg_WandTafelEBT_Data.bUppermostAnchorStdEleColFacade == true) ? 1 : 0;
                    *((Int32*)m_pWallInserts + 201) = (pg_WandTafelEBT_Data.bUppermostAnchorStdEleColFacade == true) ? 1 : 0;
                    // Fourth kind: records at 224 and 800, with addresses checked at Int32 58 and
                    // 202.
                    InsertExchange(pg_WandTafelEBT_Data.UppermostAnchorStdEleColFacade_Wall, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 224), (int)iken);
                    InsertExchange(pg_WandTafelEBT_Data.UppermostAnchorStdEleColFacade_Column, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 800), (int)iken);
                    if ((*((Int32*)m_pWallInserts + 57) != 0) && (((NmBtAddress*)((Int32*)m_pWallInserts + 58))->IsEmpty() != 0))
                    {
                        *((Int32*)m_pWallInserts + 57) = 0;
                    }
                    if ((*((Int32*)m_pWallInserts + 201) != 0) && (((NmBtAddress*)((Int32*)m_pWallInserts + 202))->IsEmpty() != 0))
                    {
                        *((Int32*)m_pWallInserts + 201) = 0;
                    }

                    *((Int32*)m_pWallInserts + 75) = (pg_WandTafelEBT_Data.bUppermostAnchorStdEleColEdgeTooth == true) ? 1 : 0;
                    *((Int32*)m_pWallInserts + 219) = (pg_WandTafelEBT_Data.bUppermostAnchorStdEleColEdgeTooth == true) ? 1 : 0;
                    // Fifth kind: records at 296 and 872, with addresses checked at Int32 76 and
                    // 220.
                    InsertExchange(pg_WandTafelEBT_Data.UppermostAnchorStdEleColEdgeTooth_Wall, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 296), (int)iken);
                    InsertExchange(pg_WandTafelEBT_Data.UppermostAnchorStdEleColEdgeTooth_Column, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 872), (int)iken);
                    if ((*((Int32*)m_pWallInserts + 75) != 0) && (((NmBtAddress*)((Int32*)m_pWallInserts + 76))->IsEmpty() != 0))
                    {
                        *((Int32*)m_pWallInserts + 75) = 0;
                    }
                    if ((*((Int32*)m_pWallInserts + 219) != 0) && (((NmBtAddress*)((Int32*)m_pWallInserts + 220))->IsEmpty() != 0))
                    {
                        *((Int32*)m_pWallInserts + 219) = 0;
                    }

                    *((Int32*)m_pWallInserts + 93) = (pg_WandTafelEBT_Data.bUppermostAnchorStdEleColEdge == true) ? 1 : 0;
                    *((Int32*)m_pWallInserts + 237) = (pg_WandTafelEBT_Data.bUppermostAnchorStdEleColEdge == true) ? 1 : 0;
                    // Sixth kind: records at 368 and 944, with addresses checked at Int32 94 and
                    // 238.
                    InsertExchange(pg_WandTafelEBT_Data.UppermostAnchorStdEleColEdge_Wall, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 368), (int)iken);
                    InsertExchange(pg_WandTafelEBT_Data.UppermostAnchorStdEleColEdge_Column, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 944), (int)iken);
                    if ((*((Int32*)m_pWallInserts + 93) != 0) && (((NmBtAddress*)((Int32*)m_pWallInserts + 94))->IsEmpty() != 0))
                    {
                        *((Int32*)m_pWallInserts + 93) = 0;
                    }
                    if ((*((Int32*)m_pWallInserts + 237) != 0) && (((NmBtAddress*)((Int32*)m_pWallInserts + 238))->IsEmpty() != 0))
                    {
                        *((Int32*)m_pWallInserts + 237) = 0;
                    }

                    *((Int32*)m_pWallInserts + 111) = (pg_WandTafelEBT_Data.bUppermostAnchorStdEleColMainTooth == true) ? 1 : 0;
                    *((Int32*)m_pWallInserts + 255) = (pg_WandTafelEBT_Data.bUppermostAnchorStdEleColMainTooth == true) ? 1 : 0;
                    // Seventh kind: records at 440 and 1016, with addresses checked at Int32 112
                    // and 256.
                    InsertExchange(pg_WandTafelEBT_Data.UppermostAnchorStdEleColMainTooth_Wall, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 440), (int)iken);
                    InsertExchange(pg_WandTafelEBT_Data.UppermostAnchorStdEleColMainTooth_Column, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 1016), (int)iken);
                    if ((*((Int32*)m_pWallInserts + 111) != 0) && (((NmBtAddress*)((Int32*)m_pWallInserts + 112))->IsEmpty() != 0))
                    {
                        *((Int32*)m_pWallInserts + 111) = 0;
                    }
                    if ((*((Int32*)m_pWallInserts + 255) != 0) && (((NmBtAddress*)((Int32*)m_pWallInserts + 256))->IsEmpty() != 0))
                    {
                        *((Int32*)m_pWallInserts + 255) = 0;
                    }

                    *((Int32*)m_pWallInserts + 129) = (pg_WandTafelEBT_Data.bUppermostAnchorStdEleColMain == true) ? 1 : 0;
                    *((Int32*)m_pWallInserts + 273) = (pg_WandTafelEBT_Data.bUppermostAnchorStdEleColMain == true) ? 1 : 0;
                    // Eighth kind: records at 512 and 1088, with addresses checked at Int32 130
                    // and 274.
                    InsertExchange(pg_WandTafelEBT_Data.UppermostAnchorStdEleColMain_Wall, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 512), (int)iken);
                    InsertExchange(pg_WandTafelEBT_Data.UppermostAnchorStdEleColMain_Column, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 1088), (int)iken);
                    if ((*((Int32*)m_pWallInserts + 129) != 0) && (((NmBtAddress*)((Int32*)m_pWallInserts + 130))->IsEmpty() != 0))
                    {
                        *((Int32*)m_pWallInserts + 129) = 0;
                    }
                    if ((*((Int32*)m_pWallInserts + 273) != 0) && (((NmBtAddress*)((Int32*)m_pWallInserts + 274))->IsEmpty() != 0))
                    {
                        *((Int32*)m_pWallInserts + 273) = 0;
                    }
                }
            }
        }

        /// <summary>
        /// Exchanges the two Sockel anchor kinds, lower and upper, each with a wall and a column
        /// record. Unlike the Massiv/Sandwich helper, reading looks only at the wall flag, and
        /// writing clears no flag for an empty address.
        /// </summary>
        unsafe public static void EBTDataExchangeForSockel(PG_WandTafelEBT_Data pg_WandTafelEBT_Data, Int32 iken)
        {
            if (pg_WandTafelEBT_Data != null)
            {
                if (iken == 0)
                {
                    // Int32 index 453 is byte 1812, offset 4 inside the wall record at 1808. The
                    // column flag is not consulted when reading.
                    pg_WandTafelEBT_Data.bLowerAnchorBaseEle = (*((Int32*)m_pWallInserts + 453) == 1) ? true : false;
                    // The wall record at 1808 and the column record at 1952 are 144 bytes (36
                    // Int32s) apart, two records each.
                    InsertExchange(pg_WandTafelEBT_Data.LowerAnchorBaseEle_Wall, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 1808), 0);
                    InsertExchange(pg_WandTafelEBT_Data.LowerAnchorBaseEle_Column, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 1952), 0);

                    // Int32 index 471 is byte 1884, inside the upper wall record at 1880 = 1808 +
                    // 72.
                    pg_WandTafelEBT_Data.bUpperAnchorBaseEle = (*((Int32*)m_pWallInserts + 471) == 1) ? true : false;
                    InsertExchange(pg_WandTafelEBT_Data.UpperAnchorBaseEle_Wall, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 1880), 0);
                    InsertExchange(pg_WandTafelEBT_Data.UpperAnchorBaseEle_Column, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 2024), 0);
                }
                else
                {
                    *((Int32*)m_pWallInserts + 453) = (pg_WandTafelEBT_Data.bLowerAnchorBaseEle == true) ? 1 : 0;
                    *((Int32*)m_pWallInserts + 489) = (pg_WandTafelEBT_Data.bLowerAnchorBaseEle == true) ? 1 : 0;
                    // The write side sets both flags, 453 and 489. 489 is byte 1956, offset 4
                    // inside the column record at 1952.
                    InsertExchange(pg_WandTafelEBT_Data.LowerAnchorBaseEle_Wall, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 1808), (int)iken);
                    InsertExchange(pg_WandTafelEBT_Data.LowerAnchorBaseEle_Column, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 1952), (int)iken);

                    *((Int32*)m_pWallInserts + 471) = (pg_WandTafelEBT_Data.bUpperAnchorBaseEle == true) ? 1 : 0;
                    *((Int32*)m_pWallInserts + 471 + 36) = (pg_WandTafelEBT_Data.bUpperAnchorBaseEle == true) ? 1 : 0;
                    // The preceding flag index 471 + 36 = 507 is byte 2028, offset 4 inside the
                    // column record at 2024.
                    InsertExchange(pg_WandTafelEBT_Data.UpperAnchorBaseEle_Wall, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 1880), (int)iken);
                    InsertExchange(pg_WandTafelEBT_Data.UpperAnchorBaseEle_Column, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 2024), (int)iken);
                }
            }
        }

        /// <summary>
        /// Exchanges the two Vorsatz anchor kinds, with the same read-wall-flag-only and
        /// no-clearing behaviour as the Sockel helper.
        /// </summary>
        unsafe public static void EBTDataExchangeForVorsatz(PG_WandTafelEBT_Data pg_WandTafelEBT_Data, Int32 iken)
        {
            if (pg_WandTafelEBT_Data != null)
            {
                if (iken == 0)
                {
                    // Int32 index 363 is byte 1452, offset 4 inside the wall record at 1448. The
                    // column records start 144 bytes later, at 1592.
                    pg_WandTafelEBT_Data.bLowerAnchorCurtainEle = (*((Int32*)m_pWallInserts + 363) == 1) ? true : false;
                    InsertExchange(pg_WandTafelEBT_Data.LowerAnchorCurtainEle_Wall, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 1448), 0);
                    InsertExchange(pg_WandTafelEBT_Data.LowerAnchorCurtainEle_Column, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 1592), 0);

                    // Int32 index 381 is byte 1524, inside the upper wall record at 1520 = 1448 +
                    // 72.
                    pg_WandTafelEBT_Data.bUpperAnchorCurtainEle = (*((Int32*)m_pWallInserts + 381) == 1) ? true : false;
                    InsertExchange(pg_WandTafelEBT_Data.UpperAnchorCurtainEle_Wall, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 1520), 0);
                    InsertExchange(pg_WandTafelEBT_Data.UpperAnchorCurtainEle_Column, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 1664), 0);
                }
                else
                {
                    *((Int32*)m_pWallInserts + 363) = (pg_WandTafelEBT_Data.bLowerAnchorCurtainEle == true) ? 1 : 0;
                    *((Int32*)m_pWallInserts + 363 + 36) = (pg_WandTafelEBT_Data.bLowerAnchorCurtainEle == true) ? 1 : 0;
                    // The column flag written just before is 363 + 36 = 399, byte 1596 inside the
                    // record at 1592.
                    InsertExchange(pg_WandTafelEBT_Data.LowerAnchorCurtainEle_Wall, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 1448), (int)iken);
                    InsertExchange(pg_WandTafelEBT_Data.LowerAnchorCurtainEle_Column, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 1592), (int)iken);

                    *((Int32*)m_pWallInserts + 381) = (pg_WandTafelEBT_Data.bUpperAnchorCurtainEle == true) ? 1 : 0;
                    *((Int32*)m_pWallInserts + 381 + 36) = (pg_WandTafelEBT_Data.bUpperAnchorCurtainEle == true) ? 1 : 0;
                    // The column flag is 381 + 36 = 417, byte 1668 inside the record at 1664. The
                    // Vorsatz records end at byte 1736, before the Sockel records begin at 1808.
                    InsertExchange(pg_WandTafelEBT_Data.UpperAnchorCurtainEle_Wall, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 1520), (int)iken);
                    InsertExchange(pg_WandTafelEBT_Data.UpperAnchorCurtainEle_Column, (NmFtWallInsert_WaTa*)((byte*)m_pWallInserts + 1664), (int)iken);
                }
            }
        }

        /// <summary>
        /// Runs the three EBT helpers on the dialog's GlobalEBT_Data. The regions they touch, bytes
        /// 8 to 1160, 1448 to 1736 and 1808 to 2096, do not overlap, so their call order does not
        /// affect the result.
        /// </summary>
        unsafe public static void WallInserts(WallPanelDLGNew pDlg, Int32 iken)
        {
            PG_WandTafelEBT_Data pg_WandTafelEBT_Data = null;

            // This is the only place m_pWallInserts is null-checked before the helpers dereference
            // it.
            if (m_pWallDesignAttributes != null && m_pWallInserts != null)
            {
                if (iken == 0)
                {
                    // If the dialog data is missing, the helpers receive null and return without
                    // touching either side.
                    if (pDlg.m_wallParamDlg_Data != null && pDlg.m_wallParamDlg_Data.GlobalEBT_Data != null)
                    {
                        pg_WandTafelEBT_Data = pDlg.m_wallParamDlg_Data.GlobalEBT_Data;
                    }

                    EBTDataExchangeForMassivOrSandwich(pg_WandTafelEBT_Data, (Int32)iken);
                    EBTDataExchangeForSockel(pg_WandTafelEBT_Data, (Int32)iken);
                    EBTDataExchangeForVorsatz(pg_WandTafelEBT_Data, (Int32)iken);
                }
                else
                {
                    // Identical to the read branch except that the non-zero iken is passed on, so
                    // every helper writes.
                    if (pDlg.m_wallParamDlg_Data != null && pDlg.m_wallParamDlg_Data.GlobalEBT_Data != null)
                    {
                        pg_WandTafelEBT_Data = pDlg.m_wallParamDlg_Data.GlobalEBT_Data;
                    }

                    EBTDataExchangeForMassivOrSandwich(pg_WandTafelEBT_Data, (Int32)iken);
                    EBTDataExchangeForSockel(pg_WandTafelEBT_Data, (Int32)iken);
                    EBTDataExchangeForVorsatz(pg_WandTafelEBT_Data, (Int32)iken);
                }
            }
        }

        /// <summary>
        /// Exchanges the scalar design settings with the native design block. Each offset is
        /// written as a byte count divided by the element size, so 192 / 8 is double index 24 (byte
        /// 192) and 200 / 4 is Int32 index 50 (byte 200).
        /// </summary>
        unsafe public static void WalldesignAttributes(PG_WallDesignAttrib_Data pg_WallDesignAttribData, Int32 iken)
        {
            if (m_pWallDesignAttributes != null && pg_WallDesignAttribData != null)
            {
                if (iken == 0)
                {
                    // Byte layout: doubles at 192, 208, 232 and 240; Int32s at 200, 204, 216, 220
                    // and 224; addresses at 248 and 264.
                    pg_WallDesignAttribData.HeightStdEle = *((Double*)m_pWallDesignAttributes + 192 / 8);
                    pg_WallDesignAttribData.TypeStdEle = (NmFtElementType)(*((Int32*)m_pWallDesignAttributes + 200 / 4));
                    // As elsewhere, only a stored 1 reads as true, and writing stores exactly 1 or
                    // 0.
                    pg_WallDesignAttribData.CreateBaseEle = (*((Int32*)m_pWallDesignAttributes + 204 / 4) == 1) ? true : false;
                    pg_WallDesignAttribData.HeightBaseEle = *((Double*)m_pWallDesignAttributes + 208 / 8);
                    pg_WallDesignAttribData.CreateCurtainEle = (*((Int32*)m_pWallDesignAttributes + 224 / 4) == 1) ? true : false;
                    pg_WallDesignAttribData.ProjectEndCurtainEle = *((Double*)m_pWallDesignAttributes + 232 / 8);
                    pg_WallDesignAttribData.JointCurtainEleFooting = *((Double*)m_pWallDesignAttributes + 240 / 8);
                    pg_WallDesignAttribData.LocPointOppeningTop = (*((Int32*)m_pWallDesignAttributes + 216 / 4) == 1) ? true : false;
                    pg_WallDesignAttribData.LocPointOppeningBottom = (*((Int32*)m_pWallDesignAttributes + 220 / 4) == 1) ? true : false;
                    // Only the Eintrag part of the addresses at bytes 248 and 264 is exchanged;
                    // their Datei parts are left untouched in both directions.
                    pg_WallDesignAttribData.JoiProfStdEle = (uint)(*((Int32*)((NmBtAddress*)((byte*)m_pWallDesignAttributes + 248))->EintragPtr()));
                    pg_WallDesignAttribData.JoiProfBaseStdEle = (uint)(*((Int32*)((NmBtAddress*)((byte*)m_pWallDesignAttributes + 264))->EintragPtr()));
                }
                else
                {
                    *((Double*)m_pWallDesignAttributes + 192 / 8) = pg_WallDesignAttribData.HeightStdEle;
                    *((Int32*)m_pWallDesignAttributes + 200 / 4) = (int)pg_WallDesignAttribData.TypeStdEle;
                    *((Int32*)m_pWallDesignAttributes + 204 / 4) = (pg_WallDesignAttribData.CreateBaseEle == true) ? 1 : 0;
                    *((Double*)m_pWallDesignAttributes + 208 / 8) = pg_WallDesignAttribData.HeightBaseEle;
                    *((Int32*)m_pWallDesignAttributes + 224 / 4) = (pg_WallDesignAttribData.CreateCurtainEle == true) ? 1 : 0;
                    *((Double*)m_pWallDesignAttributes + 232 / 8) = pg_WallDesignAttribData.ProjectEndCurtainEle;
                    *((Double*)m_pWallDesignAttributes + 240 / 8) = pg_WallDesignAttribData.JointCurtainEleFooting;
                    *((Int32*)m_pWallDesignAttributes + 216 / 4) = (pg_WallDesignAttribData.LocPointOppeningTop == true) ? 1 : 0;
                    *((Int32*)m_pWallDesignAttributes + 220 / 4) = (pg_WallDesignAttribData.LocPointOppeningBottom == true) ? 1 : 0;
                    *((Int32*)((NmBtAddress*)((byte*)m_pWallDesignAttributes + 248))->EintragPtr()) = (int)pg_WallDesignAttribData.JoiProfStdEle;
                    *((Int32*)((NmBtAddress*)((byte*)m_pWallDesignAttributes + 264))->EintragPtr()) = (int)pg_WallDesignAttribData.JoiProfBaseStdEle;
                }
            }
        }

        /// <summary>
        /// The same native design block is exchanged with two dialog copies, the design page and
        /// the parameter page. On read, both receive the native values. On write, the parameter
        /// page is written second, so its values win wherever the two copies differ.
        /// </summary>
        unsafe public static void WalldesignAttributesDataExchange(WallPanelDLGNew pDlg, Int32 iken)
        {
            if (m_pWallDesignAttributes != null)
            {
                // Each copy is skipped on its own when it is absent, so one missing page does not
                // stop the other.
                if (pDlg.m_wallDesignDlg_Data != null && pDlg.m_wallDesignDlg_Data.WallDesign != null)
                {
                    WalldesignAttributes(pDlg.m_wallDesignDlg_Data.WallDesign, (Int32)iken);
                }
            }
            if (m_pWallDesignAttributes != null)
            {
                if (pDlg.m_wallParamDlg_Data != null && pDlg.m_wallParamDlg_Data.WallDesign != null)
                {
                    WalldesignAttributes(pDlg.m_wallParamDlg_Data.WallDesign, (Int32)iken);
                }
            }
        }

        /// <summary>
        /// For each non-null native layer pointer whose dialog page exists, points
        /// SteelProfile_Work.m_FtLayer at that layer and calls WallLayerAttributes with the
        /// matching dialog data and direction.
        /// </summary>
        unsafe public static void WallLayerAtributesDataExchange(WallPanelDLGNew pDlg, Int32 iken)
        {
            if (m_pWallLayer_Massiv != null)
            {
                if (pDlg.m_wallParamDlg_Data != null && pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Massiv != null && pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Massiv.LayerAttrib_Data_massiv != null)
                {
                    // m_FtLayer is shared static state assigned right before each call. After this
                    // method, it is left pointing at the last layer handled.
                    SteelProfileExports.SteelProfile_Work.m_FtLayer = (void*)m_pWallLayer_Massiv;
                    SteelProfileExports.SteelProfile_Work.WallLayerAttributes(pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Massiv.LayerAttrib_Data_massiv, (Int32)iken);
                }
            }
            // The three sandwich layers share the LayerParams_Dlg_Sandwich page but use separate
            // dialog data objects.
            if (m_pWallLayer_sandwich_sich != null)
            {
                if (pDlg.m_wallParamDlg_Data != null && pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Sandwich != null && pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Sandwich.LayerAttrib_Data_sandwich_sicht != null)
                {
                    SteelProfileExports.SteelProfile_Work.m_FtLayer = (void*)m_pWallLayer_sandwich_sich;
                    SteelProfileExports.SteelProfile_Work.WallLayerAttributes(pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Sandwich.LayerAttrib_Data_sandwich_sicht, (Int32)iken);
                }
            }
            if (m_pWallLayer_sandwich_daemm != null)
            {
                if (pDlg.m_wallParamDlg_Data != null && pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Sandwich != null && pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Sandwich.LayerAttrib_Data_sandwich_daemm != null)
                {
                    SteelProfileExports.SteelProfile_Work.m_FtLayer = (void*)m_pWallLayer_sandwich_daemm;
                    SteelProfileExports.SteelProfile_Work.WallLayerAttributes(pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Sandwich.LayerAttrib_Data_sandwich_daemm, (Int32)iken);
                }
            }
            if (m_pWallLayer_sandwich_unsicht != null)
            {
                if (pDlg.m_wallParamDlg_Data != null && pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Sandwich != null && pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Sandwich.LayerAttrib_Data_sandwich_unsicht != null)
                {
                    SteelProfileExports.SteelProfile_Work.m_FtLayer = (void*)m_pWallLayer_sandwich_unsicht;
                    SteelProfileExports.SteelProfile_Work.WallLayerAttributes(pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Sandwich.LayerAttrib_Data_sandwich_unsicht, (Int32)iken);
                }
            }
            // The Sockel and Vorsatz layers follow the same pattern with their own pages.
            if (m_pWallLayer_sockel != null)
            {
                if (pDlg.m_wallParamDlg_Data != null && pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Sockel != null && pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Sockel.LayerAttrib_Data_sockel != null)
                {
                    SteelProfileExports.SteelProfile_Work.m_FtLayer = (void*)m_pWallLayer_sockel;
                    SteelProfileExports.SteelProfile_Work.WallLayerAttributes(pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Sockel.LayerAttrib_Data_sockel, (Int32)iken);
                }
            }
            if (m_pWallLayer_vorsatz != null)
            {
                if (pDlg.m_wallParamDlg_Data != null && pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Vorsatz != null && pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Vorsatz.LayerAttrib_Data_vorsatz != null)
                {
                    SteelProfileExports.SteelProfile_Work.m_FtLayer = (void*)m_pWallLayer_vorsatz;
                    SteelProfileExports.SteelProfile_Work.WallLayerAttributes(pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Vorsatz.LayerAttrib_Data_vorsatz, (Int32)iken);
                }
            }
        }

        /// <summary>
        /// Walks every element in m_WallDiff and, by the type code at byte 76, exchanges the
        /// Eintrag of the address at byte 84 with the ElemTypeCat of the matching dialog page.
        /// Codes 60 to 63 are the Massiv, Sandwich, Sockel and Vorsatz cases named in the switch
        /// below, and any other code is ignored. When several elements share a code, reading leaves
        /// the last one's value in the dialog, and writing gives them all the same value.
        /// </summary>
        unsafe public static void WallParamAttributesDataExchange(WallPanelDLGNew pDlg, Int32 iken)
        {
            if (m_pWallDesignAttributes != null)
            {
                // My_Index is incremented once per pass alongside i, so both refer to the same
                // element. m_WallDiff.get uses My_Index while the type test uses ptr + i.
                Int32 My_Index = 0;
                // With zero elements, the loop body never runs and neither side changes.
                for (Int32 i = 0; i < m_pWallDesignAttributes->m_WallDiff.m_numofElements; ++i)
                {
                    NmFtWallElementAttributes* pElement;
                    if (My_Index >= 0 && My_Index < m_pWallDesignAttributes->m_WallDiff.m_numofElements)
		            {
                        pElement = m_pWallDesignAttributes->m_WallDiff.ptr + i;
		            }
		            else
		            {
                        pElement = m_pWallDesignAttributes->m_WallDiff.ptr + m_pWallDesignAttributes->m_WallDiff.m_numofElements - 1;
		            }

                    // Int32 index 76 / 4 = 19 is byte 76 of the element. Here 61 selects the
                    // sandwich page, whose value lives on GeneralAttrib_Data rather than on a
                    // layer object.
                    if (*((Int32*)pElement + 76 / 4) == 61)
                    {
                        if (pDlg.m_wallParamDlg_Data != null && pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Sandwich != null && pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Sandwich.GeneralAttrib_Data != null)
                        {
                            if (iken == 0)
                            {
                                // The address at byte 84 of the element is exchanged through its
                                // Eintrag part only.
                                pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Sandwich.GeneralAttrib_Data.ElemTypeCat = (uint)(*((Int32*)((NmBtAddress*)((byte*)m_pWallDesignAttributes->m_WallDiff.get(My_Index) + 84))->EintragPtr()));
                            }
                            else
                            {
                                *((Int32*)((NmBtAddress*)((byte*)m_pWallDesignAttributes->m_WallDiff.get(My_Index) + 84))->EintragPtr()) = (int)pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Sandwich.GeneralAttrib_Data.ElemTypeCat;
                            }
                        }
                    }
                    else
                    {
                        // The pointer is derived again from the same index, so it is the same
                        // element tested above.
                        NmFtWallElementAttributes* pWandElement;
                        if (My_Index >= 0 && My_Index < m_pWallDesignAttributes->m_WallDiff.m_numofElements)
                        {
                            pWandElement = m_pWallDesignAttributes->m_WallDiff.ptr + i;
                        }
                        else
                        {
                            pWandElement = m_pWallDesignAttributes->m_WallDiff.ptr + m_pWallDesignAttributes->m_WallDiff.m_numofElements - 1;
                        }

                        // Code 60 selects the Massiv page's LayerAttrib_Data_massiv.
                        if (*((Int32*)pWandElement + 76 / 4) == 60)
                        {
                            if (pDlg.m_wallParamDlg_Data != null && pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Massiv != null && pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Massiv.LayerAttrib_Data_massiv != null)
                            {
                                if (iken == 0)
                                {
                                    pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Massiv.LayerAttrib_Data_massiv.ElemTypeCat = (uint)(*((Int32*)((NmBtAddress*)((byte*)m_pWallDesignAttributes->m_WallDiff.get(My_Index) + 84))->EintragPtr()));
                                }
                                else
                                {
                                    *((Int32*)((NmBtAddress*)((byte*)m_pWallDesignAttributes->m_WallDiff.get(My_Index) + 84))->EintragPtr()) = (int)pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Massiv.LayerAttrib_Data_massiv.ElemTypeCat;
                                }
                            }
                        }
                        else
                        {
                            NmFtWallElementAttributes* pSockelElement;
                            if (My_Index >= 0 && My_Index < m_pWallDesignAttributes->m_WallDiff.m_numofElements)
                            {
                                pSockelElement = m_pWallDesignAttributes->m_WallDiff.ptr + i;
                            }
                            else
                            {
                                pSockelElement = m_pWallDesignAttributes->m_WallDiff.ptr + m_pWallDesignAttributes->m_WallDiff.m_numofElements - 1;
                            }

                            // Code 62 selects the Sockel page.
                            if (*((Int32*)pSockelElement + 76 / 4) == 62)
                            {
                                if (pDlg.m_wallParamDlg_Data != null && pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Sockel != null && pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Sockel.LayerAttrib_Data_sockel != null)
                                {
                                    if (iken == 0)
                                    {
                                        pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Sockel.LayerAttrib_Data_sockel.ElemTypeCat = (uint)(*((Int32*)((NmBtAddress*)((byte*)m_pWallDesignAttributes->m_WallDiff.get(My_Index) + 84))->EintragPtr()));
                                    }
                                    else
                                    {
                                        *((Int32*)((NmBtAddress*)((byte*)m_pWallDesignAttributes->m_WallDiff.get(My_Index) + 84))->EintragPtr()) = (int)pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Sockel.LayerAttrib_Data_sockel.ElemTypeCat;
                                    }
                                }
                            }
                            else
                            {
                                NmFtWallElementAttributes* pVorsatzElement;
                                if (My_Index >= 0 && My_Index < m_pWallDesignAttributes->m_WallDiff.m_numofElements)
                                {
                                    pVorsatzElement = m_pWallDesignAttributes->m_WallDiff.ptr + i;
                                }
                                else
                                {
                                    pVorsatzElement = m_pWallDesignAttributes->m_WallDiff.ptr + m_pWallDesignAttributes->m_WallDiff.m_numofElements - 1;
                                }

                                // Code 63 selects the Vorsatz page. An element with any other code
                                // falls through every test unchanged.
                                if (*((Int32*)pVorsatzElement + 76 / 4) == 63)
                                {
                                    if (pDlg.m_wallParamDlg_Data != null && pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Vorsatz != null && pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Vorsatz.LayerAttrib_Data_vorsatz != null)
                                    {
                                        if (iken == 0)
                                        {
                                            pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Vorsatz.LayerAttrib_Data_vorsatz.ElemTypeCat = (uint)(*((Int32*)((NmBtAddress*)((byte*)m_pWallDesignAttributes->m_WallDiff.get(My_Index) + 84))->EintragPtr()));
                                        }
                                        else
                                        {
                                            *((Int32*)((NmBtAddress*)((byte*)m_pWallDesignAttributes->m_WallDiff.get(My_Index) + 84))->EintragPtr()) = (int)pDlg.m_wallParamDlg_Data.LayerParams_Dlg_Vorsatz.LayerAttrib_Data_vorsatz.ElemTypeCat;
                                        }
                                    }
                                }
                            }
                        }
                    }

                    // Keeps My_Index in step with i for the next pass.
                    My_Index++;
                }
            }
        }

        /// <summary>
        /// Exchanges one element's ElemTypeCat and its layers with the dialog page chosen by the
        /// element's type code, then routes each layer through SteelProfile_Work by setting
        /// m_FtLayer before WallLayerAttributes.
        /// </summary>
        unsafe public static void WallElementAttributesDataExchange(WallParamDlg_Data Dlg_Data, Int32 iken)
        {
            if (m_pWallElementAttributes != null)
            {
                // Int32 at byte 76. Codes other than 60 to 63 match no case, and nothing is
                // exchanged.
                switch (*((Int32*)m_pWallElementAttributes + 76 / 4))
                {
                    case 60: /* Massiv */
                        // The ElemTypeCat exchange and the layer exchange are guarded separately,
                        // but both need LayerAttrib_Data_massiv.
                        if (Dlg_Data != null && Dlg_Data.LayerParams_Dlg_Massiv != null)
                        {
                            if (Dlg_Data.LayerParams_Dlg_Massiv.LayerAttrib_Data_massiv != null)
                            {
                                if (iken == 0)
                                {
                                    Dlg_Data.LayerParams_Dlg_Massiv.LayerAttrib_Data_massiv.ElemTypeCat = (uint)(*((Int32*)((NmBtAddress*)((byte*)m_pWallElementAttributes + 84))->EintragPtr()));
                                }
                                else
                                {
                                    *((Int32*)((NmBtAddress*)((byte*)m_pWallElementAttributes + 84))->EintragPtr()) = (int)Dlg_Data.LayerParams_Dlg_Massiv.LayerAttrib_Data_massiv.ElemTypeCat;
                                }
                            }

                            // The layer count is the Int32 at index 100 / 4 + 2 = 27, byte 108.
                            // The layer array pointer is read from byte 104, and the layers are
                            // 760 bytes apart.
                            if (Dlg_Data.LayerParams_Dlg_Massiv.LayerAttrib_Data_massiv != null && *((Int32*)m_pWallElementAttributes + 100 / 4 + 2) > 0)
                            {
                                NmFtWallLayerAttributes* pMassivLayer;
                                // The guard above already ensures Count is at least 1, so the test
                                // below takes the second branch and the first layer, at the array
                                // start, is used.
                                Int32 Count = *((Int32*)m_pWallElementAttributes + 100 / 4 + 2);
                                if (0 >= Count)
                                {
                                    pMassivLayer = (NmFtWallLayerAttributes*)((byte*)*(NmFtWallLayerAttributes**)((byte*)m_pWallElementAttributes + 100 + 4) + Count * 760 - 760);
                                }
                                else
                                {
                                    pMassivLayer = *(NmFtWallLayerAttributes**)((byte*)m_pWallElementAttributes + 100 + 4);
                                }
                                // m_FtLayer must be set before WallLayerAttributes is called, and
                                // it stays set to this layer afterwards.
                                SteelProfileExports.SteelProfile_Work.m_FtLayer = (void*)pMassivLayer;
                                SteelProfileExports.SteelProfile_Work.WallLayerAttributes(Dlg_Data.LayerParams_Dlg_Massiv.LayerAttrib_Data_massiv, (Int32)iken);
                            }
                        }
                        break;
                    // The sandwich element keeps ElemTypeCat on GeneralAttrib_Data. Its layers are
                    // mapped by position: index 0 is sicht, index 1 is daemm at byte 760, and
                    // index 2 is unsicht at byte 1520.
                    case 61: /* Sandwich */
                        if (Dlg_Data != null && Dlg_Data.LayerParams_Dlg_Sandwich != null)
                        {
                            if (Dlg_Data.LayerParams_Dlg_Sandwich.GeneralAttrib_Data != null)
                            {
                                if (iken == 0)
                                {
                                    Dlg_Data.LayerParams_Dlg_Sandwich.GeneralAttrib_Data.ElemTypeCat = (uint)(*((Int32*)((NmBtAddress*)((byte*)m_pWallElementAttributes + 84))->EintragPtr()));
                                }
                                else
                                {
                                    *((Int32*)((NmBtAddress*)((byte*)m_pWallElementAttributes + 84))->EintragPtr()) = (int)Dlg_Data.LayerParams_Dlg_Sandwich.GeneralAttrib_Data.ElemTypeCat;
                                }
                            }
                            // Needs at least one layer. With Count at least 1, the second branch
                            // picks the array start.
                            if (Dlg_Data.LayerParams_Dlg_Sandwich.LayerAttrib_Data_sandwich_sicht != null && *((Int32*)m_pWallElementAttributes + 100 / 4 + 2) > 0)
                            {
                                NmFtWallLayerAttributes* pSichLayer;
                                Int32 Count = *((Int32*)m_pWallElementAttributes + 100 / 4 + 2);
                                if (0 >= Count)
                                {
                                    pSichLayer = (NmFtWallLayerAttributes*)((byte*)*(NmFtWallLayerAttributes**)((byte*)m_pWallElementAttributes + 100 + 4) + Count * 760 - 760);
                                }
                                else
                                {
                                    pSichLayer = *(NmFtWallLayerAttributes**)((byte*)m_pWallElementAttributes + 100 + 4);
                                }
                                SteelProfileExports.SteelProfile_Work.m_FtLayer = (void*)pSichLayer;
                                SteelProfileExports.SteelProfile_Work.WallLayerAttributes(Dlg_Data.LayerParams_Dlg_Sandwich.LayerAttrib_Data_sandwich_sicht, (Int32)iken);
                            }
                            // Needs at least two layers. With Count 2, the second branch picks
                            // byte 760, the second layer.
                            if (Dlg_Data.LayerParams_Dlg_Sandwich.LayerAttrib_Data_sandwich_daemm != null && *((Int32*)m_pWallElementAttributes + 100 / 4 + 2) > 1)
                            {
                                NmFtWallLayerAttributes* pDaemmLayer;
                                Int32 Count = *((Int32*)m_pWallElementAttributes + 100 / 4 + 2);
                                if (1 >= Count)
                                {
                                    pDaemmLayer = (NmFtWallLayerAttributes*)((byte*)*(NmFtWallLayerAttributes**)((byte*)m_pWallElementAttributes + 100 + 4) + Count * 760 - 760);
                                }
                                else
                                {
                                    pDaemmLayer = (NmFtWallLayerAttributes*)((byte*)*(NmFtWallLayerAttributes**)((byte*)m_pWallElementAttributes + 100 + 4) + 760);
                                }
                                SteelProfileExports.SteelProfile_Work.m_FtLayer = (void*)pDaemmLayer;
                                SteelProfileExports.SteelProfile_Work.WallLayerAttributes(Dlg_Data.LayerParams_Dlg_Sandwich.LayerAttrib_Data_sandwich_daemm, (Int32)iken);
                            }
                            // Needs at least three layers, so with Count 2 the unsicht page is not
                            // exchanged at all. With Count 3, byte 1520, the third layer, is used.
                            if (Dlg_Data.LayerParams_Dlg_Sandwich.LayerAttrib_Data_sandwich_unsicht != null && *((Int32*)m_pWallElementAttributes + 100 / 4 + 2) > 2)
                            {
                                NmFtWallLayerAttributes* pUnsichLayer;
                                Int32 Count = *((Int32*)m_pWallElementAttributes + 100 / 4 + 2);
                                if (2 >= Count)
                                {
                                    pUnsichLayer = (NmFtWallLayerAttributes*)((byte*)*(NmFtWallLayerAttributes**)((byte*)m_pWallElementAttributes + 100 + 4) + Count * 760 - 760);
                                }
                                else
                                {
                                    pUnsichLayer = (NmFtWallLayerAttributes*)((byte*)*(NmFtWallLayerAttributes**)((byte*)m_pWallElementAttributes + 100 + 4) + 760 * 2);
                                }
                                SteelProfileExports.SteelProfile_Work.m_FtLayer = (void*)pUnsichLayer;
                                SteelProfileExports.SteelProfile_Work.WallLayerAttributes(Dlg_Data.LayerParams_Dlg_Sandwich.LayerAttrib_Data_sandwich_unsicht, (Int32)iken);
                            }
                        }
                        break;
                    // Same shape as the Massiv case, using the Sockel page and the element's first
                    // layer.
                    case 62: /* Sockel */
                        if (Dlg_Data != null && Dlg_Data.LayerParams_Dlg_Sockel != null)
                        {
                            if (Dlg_Data.LayerParams_Dlg_Sockel.LayerAttrib_Data_sockel != null)
                            {
                                if (iken == 0)
                                {
                                    Dlg_Data.LayerParams_Dlg_Sockel.LayerAttrib_Data_sockel.ElemTypeCat = (uint)(*((Int32*)((NmBtAddress*)((byte*)m_pWallElementAttributes + 84))->EintragPtr()));
                                }
                                else
                                {
                                    *((Int32*)((NmBtAddress*)((byte*)m_pWallElementAttributes + 84))->EintragPtr()) = (int)Dlg_Data.LayerParams_Dlg_Sockel.LayerAttrib_Data_sockel.ElemTypeCat;
                                }
                            }
                            // With Count at least 1 from this guard, the first layer at the array
                            // start is used.
                            if (Dlg_Data.LayerParams_Dlg_Sockel.LayerAttrib_Data_sockel != null && *((Int32*)m_pWallElementAttributes + 100 / 4 + 2) > 0)
                            {
                                NmFtWallLayerAttributes* pSockelLayer;
                                Int32 Count = *((Int32*)m_pWallElementAttributes + 100 / 4 + 2);
                                if (0 >= Count)
                                {
                                    pSockelLayer = (NmFtWallLayerAttributes*)((byte*)*(NmFtWallLayerAttributes**)((byte*)m_pWallElementAttributes + 100 + 4) + Count * 760 - 760);
                                }
                                else
                                {
                                    pSockelLayer = *(NmFtWallLayerAttributes**)((byte*)m_pWallElementAttributes + 100 + 4);
                                }
                                SteelProfileExports.SteelProfile_Work.m_FtLayer = (void*)pSockelLayer;
                                SteelProfileExports.SteelProfile_Work.WallLayerAttributes(Dlg_Data.LayerParams_Dlg_Sockel.LayerAttrib_Data_sockel, (Int32)iken);
                            }
                        }
                        break;
                    // Same shape again, using the Vorsatz page and the first layer.
                    case 63: /* Vorsatz */
                        if (Dlg_Data != null && Dlg_Data.LayerParams_Dlg_Vorsatz != null)
                        {
                            if (Dlg_Data.LayerParams_Dlg_Vorsatz.LayerAttrib_Data_vorsatz != null)
                            {
                                if (iken == 0)
                                {
                                    Dlg_Data.LayerParams_Dlg_Vorsatz.LayerAttrib_Data_vorsatz.ElemTypeCat = (uint)(*((Int32*)((NmBtAddress*)((byte*)m_pWallElementAttributes + 84))->EintragPtr()));
                                }
                                else
                                {
                                    *((Int32*)((NmBtAddress*)((byte*)m_pWallElementAttributes + 84))->EintragPtr()) = (int)Dlg_Data.LayerParams_Dlg_Vorsatz.LayerAttrib_Data_vorsatz.ElemTypeCat;
                                }
                            }
                            // With Count at least 1, the first layer is routed through m_FtLayer.
                            if (Dlg_Data.LayerParams_Dlg_Vorsatz.LayerAttrib_Data_vorsatz != null && *((Int32*)m_pWallElementAttributes + 100 / 4 + 2) > 0)
                            {
                                NmFtWallLayerAttributes* pVorsatzLayer;
                                Int32 Count = *((Int32*)m_pWallElementAttributes + 100 / 4 + 2);
                                if (0 >= Count)
                                {
                                    pVorsatzLayer = (NmFtWallLayerAttributes*)((byte*)*(NmFtWallLayerAttributes**)((byte*)m_pWallElementAttributes + 100 + 4) + Count * 760 - 760);
                                }
                                else
                                {
                                    pVorsatzLayer = *(NmFtWallLayerAttributes**)((byte*)m_pWallElementAttributes + 100 + 4);
                                }
                                SteelProfileExports.SteelProfile_Work.m_FtLayer = (void*)pVorsatzLayer;
                                SteelProfileExports.SteelProfile_Work.WallLayerAttributes(Dlg_Data.LayerParams_Dlg_Vorsatz.LayerAttrib_Data_vorsatz, (Int32)iken);
                            }
                        }
                        break;   
                }
            }
        }
        }
}
