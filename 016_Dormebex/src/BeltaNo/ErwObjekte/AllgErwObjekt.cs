/*
 * Exposes a list of ErwObjEintrag entries through a fixed set of numbered slot properties. There
 * are ten slots for each of seven kinds: plain doubles, "double_a" doubles, yes/no flags, drop
 * menus, list-view menus, ints and strings. The constructor that takes an ErwObjMenu walks the
 * menu's entry definitions in order and gives each entry the next slot name of its type, such as
 * WDouble2. It then registers a PropertyCommand under that name, plus a PropertyValidationCommand
 * when a bound is active, on the DynamicTypeDescriptor base. The values themselves live in
 * eintrageList, which AddNeuEintrag or the indexer fills. Every slot getter and setter goes
 * through the matching SuchenEintragAusList method, which finds the n-th entry of that type, while
 * a private field per slot mirrors the last value seen.
 */
using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;

using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.BeltaNo.KonverterBase;
using System.Collections;
using Dormebex.NBase.NKonverter;


namespace Dormebex.BeltaNo.ErwObjekte
{
    /// <summary>
    /// Each slot property pairs a private field with an entry in eintrageList. The list decides
    /// what is read, because every getter overwrites its field with whatever the search method
    /// returns, including a fallback when no entry matches.
    /// </summary>
    [GlobalizedType(BaseName = "StringTable")]
    public class AllgErwObjekt: DynamicTypeDescriptor, IComponent
    {
        /// <summary>
        /// Delegate chain behind the Disposed event. The event accessors combine and remove
        /// handlers here under a lock, and Dispose invokes it.
        /// </summary>
        private EventHandler c;
        /// <summary>
        /// Backing value for IComponent.Site. Only the Site accessors touch it.
        /// </summary>
        private ISite _curISBNSite;
        /// <summary>
        /// Mirrors for WDouble1 to WDouble10, matched against entries whose EintrTyp is "double". A
        /// value placed here directly is replaced on the next read by the entry's EOWdouble, or by
        /// 0 when that slot has no entry.
        /// </summary>
        private double wdouble1;
        private double wdouble2;
        private double wdouble3;
        private double wdouble4;
        private double wdouble5;
        private double wdouble6;
        private double wdouble7;
        private double wdouble8;
        private double wdouble9;
        private double wdouble10;
        /// <summary>
        /// Mirrors for WDouble_a1 to WDouble_a10, matched only against "double_a" entries. They are
        /// written into the same EOWdouble member of their entries as the plain double slots, but
        /// on different entries.
        /// </summary>
        private double wdouble_a1;
        private double wdouble_a2;
        private double wdouble_a3;
        private double wdouble_a4;
        private double wdouble_a5;
        private double wdouble_a6;
        private double wdouble_a7;
        private double wdouble_a8;
        private double wdouble_a9;
        private double wdouble_a10;
        /// <summary>
        /// Mirrors for WJaNein1 to WJaNein10. They start as true, which is also what
        /// SuchenEintragAusListJaNein returns when no flag entry of the requested number exists.
        /// </summary>
        private bool wjanein1;
        private bool wjanein2;
        private bool wjanein3;
        private bool wjanein4;
        private bool wjanein5;
        private bool wjanein6;
        private bool wjanein7;
        private bool wjanein8;
        private bool wjanein9;
        private bool wjanein10;
        /// <summary>
        /// Mirrors for WPDmenu1 to WPDmenu10, matched against "DropMenu" entries. They hold the
        /// text, while the entry also records the text's position in its EOWpdmenu array.
        /// </summary>
        private string wpdmenu1;
        private string wpdmenu2;
        private string wpdmenu3;
        private string wpdmenu4;
        private string wpdmenu5;
        private string wpdmenu6;
        private string wpdmenu7;
        private string wpdmenu8;
        private string wpdmenu9;
        private string wpdmenu10;
        /// <summary>
        /// Mirrors for WLVmenu1 to WLVmenu10, matched against "ListView" entries. They hold text
        /// only; the position lookup happens inside the entry.
        /// </summary>
        private string wlvmenu1;
        private string wlvmenu2;
        private string wlvmenu3;
        private string wlvmenu4;
        private string wlvmenu5;
        private string wlvmenu6;
        private string wlvmenu7;
        private string wlvmenu8;
        private string wlvmenu9;
        private string wlvmenu10;
        /// <summary>
        /// Mirrors for WInt1 to WInt10, matched against "int" entries. The fallback for an
        /// unmatched slot is 0.
        /// </summary>
        private int wint1;
        private int wint2;
        private int wint3;
        private int wint4;
        private int wint5;
        private int wint6;
        private int wint7;
        private int wint8;
        private int wint9;
        private int wint10;
        /// <summary>
        /// Mirrors for WString1 to WString10, matched against "string" entries. The fallback for an
        /// unmatched slot is String.Empty.
        /// </summary>
        private string wstring1;
        private string wstring2;
        private string wstring3;
        private string wstring4;
        private string wstring5;
        private string wstring6;
        private string wstring7;
        private string wstring8;
        private string wstring9;
        private string wstring10;
        /// <summary>
        /// Entries in insertion order, as untyped objects. An entry's position among entries of the
        /// same EintrTyp, counted from 1, decides which numbered slot reads and writes it. Every
        /// access casts back to ErwObjEintrag.
        /// </summary>
        private ArrayList eintrageList;
        /// <summary>
        /// Two identifier strings that the menu constructor and the setter methods store and the
        /// copy constructor carries over. Nothing in this class reads them for its own logic.
        /// </summary>
        private string idobjektname;
        private string ideoname;

        /// <summary>
        /// Puts every slot into its neutral state: numbers 0, flags true, strings empty, and an
        /// empty entry list. The object can therefore be used before any command or entry exists.
        /// The menu constructor runs this first.
        /// </summary>
        public AllgErwObjekt()
        {
            this.wdouble1 = 0;
            this.wdouble2 = 0;
            this.wdouble3 = 0;
            this.wdouble4 = 0;
            this.wdouble5 = 0;
            this.wdouble6 = 0;
            this.wdouble7 = 0;
            this.wdouble8 = 0;
            this.wdouble9 = 0;
            this.wdouble10 = 0;
            this.wdouble_a1 = 0;
            this.wdouble_a2 = 0;
            this.wdouble_a3 = 0;
            this.wdouble_a4 = 0;
            this.wdouble_a5 = 0;
            this.wdouble_a6 = 0;
            this.wdouble_a7 = 0;
            this.wdouble_a8 = 0;
            this.wdouble_a9 = 0;
            this.wdouble_a10 = 0;
            // Flags start as true, in line with the true fallback of the flag search. So reading
            // an unmatched flag slot leaves this field's value as it was.
            this.wjanein1 = true;
            this.wjanein2 = true;
            this.wjanein3 = true;
            this.wjanein4 = true;
            this.wjanein5 = true;
            this.wjanein6 = true;
            this.wjanein7 = true;
            this.wjanein8 = true;
            this.wjanein9 = true;
            this.wjanein10 = true;
            // Strings start as String.Empty rather than null, matching the string fallbacks of the
            // menu and string searches.
            this.wpdmenu1 = String.Empty;
            this.wpdmenu2 = String.Empty;
            this.wpdmenu3 = String.Empty;
            this.wpdmenu4 = String.Empty;
            this.wpdmenu5 = String.Empty;
            this.wpdmenu6 = String.Empty;
            this.wpdmenu7 = String.Empty;
            this.wpdmenu8 = String.Empty;
            this.wpdmenu9 = String.Empty;
            this.wpdmenu10 = String.Empty;
            this.wlvmenu1 = String.Empty;
            this.wlvmenu2 = String.Empty;
            this.wlvmenu3 = String.Empty;
            this.wlvmenu4 = String.Empty;
            this.wlvmenu5 = String.Empty;
            this.wlvmenu6 = String.Empty;
            this.wlvmenu7 = String.Empty;
            this.wlvmenu8 = String.Empty;
            this.wlvmenu9 = String.Empty;
            this.wlvmenu10 = String.Empty;
            this.wint1 = 0;
            this.wint2 = 0;
            this.wint3 = 0;
            this.wint4 = 0;
            this.wint5 = 0;
            this.wint6 = 0;
            this.wint7 = 0;
            this.wint8 = 0;
            this.wint9 = 0;
            this.wint10 = 0;
            this.wstring1 = String.Empty;
            this.wstring2 = String.Empty;
            this.wstring3 = String.Empty;
            this.wstring4 = String.Empty;
            this.wstring5 = String.Empty;
            this.wstring6 = String.Empty;
            this.wstring7 = String.Empty;
            this.wstring8 = String.Empty;
            this.wstring9 = String.Empty;
            this.wstring10 = String.Empty;

            // The list is created here so that the menu constructor, which chains to this one,
            // starts with an empty list. The copy constructor builds its own list.
            this.eintrageList = new ArrayList();
            this.idobjektname = String.Empty;
            this.ideoname = string.Empty;
        }



        /// <summary>
        /// Builds the property descriptions but adds no entries. eintrageList stays empty until
        /// AddNeuEintrag or the indexer fills it, and until then every slot getter returns its
        /// type's fallback.
        /// </summary>
        public AllgErwObjekt(ErwObjMenu eom, string stridname, string streoname)
            : this()
        {
            // The two identifiers are stored as given, with no check for null or empty.
            this.idobjektname =stridname;
            this.ideoname = streoname;

            // One running counter per entry type. Each counter is incremented before it is used,
            // so the first entry of a type maps to slot 1 and the numbering of one type never
            // affects another.
            int pcdc = 0;
            int pcdc_a = 0;
            int pcdmenu = 0;
            int pclvmenu = 0;
            int jnc = 0;
            int tstrc = 0;
            int c_int = 0;
            // Entries are visited in menu order, which is the order in which slot numbers are
            // handed out. For example, types double, JaNein, double, string become WDouble1,
            // WJaNein1, WDouble2 and WString1.
            for (int i = 0; i < eom.AnzahlEOEintrage(); ++i)
            {
                // The menu's own indexer supplies the definition; the code copies its fields into
                // locals before building the commands.
                ErwObjEintrag eintrdef = (ErwObjEintrag)eom[i];
                string eigenschaftsname = eintrdef.EintrName;
                string eigenschaftsid = eintrdef.EintrID;
                bool eigenschaftsvisib = eintrdef.Visib;
                bool eigenschaftsronly = eintrdef.Ronly;
                int eigenschaftspo = eintrdef.Porder;
                string eigenschaftsbeschreibung = eintrdef.Beschreibung;
                string eigenschaftsdd_name = eintrdef.DDname;

                // Stays empty when EintrTyp is none of the seven strings tested below. The tests
                // use exact, case-sensitive equality, so "Double" or "DOUBLE" falls through.
                string eigenschaftsstandart = string.Empty;
                // The generated name must match a property declared on this class, and the class
                // declares slot numbers 1 to 10 for each type.
                if (eintrdef.EintrTyp == "DropMenu")
                {
                    ++pcdmenu;
                    // For example, the third DropMenu entry in the menu gets "WPDmenu3", whatever
                    // its position among all entries.
                    eigenschaftsstandart = "WPDmenu" + pcdmenu.ToString();
                }
                else if (eintrdef.EintrTyp == "ListView")
                {
                    ++pclvmenu;
                    eigenschaftsstandart = "WLVmenu" + pclvmenu.ToString();
                }
                else if (eintrdef.EintrTyp == "double")
                {
                    ++pcdc;
                    eigenschaftsstandart = "WDouble" + pcdc.ToString();
                }
                else if (eintrdef.EintrTyp == "double_a")
                {
                    ++pcdc_a;
                    // "double_a" entries use their own prefix, so a menu with types double,
                    // double_a, double produces WDouble1, WDouble_a1 and WDouble2.
                    eigenschaftsstandart = "WDouble_a" + pcdc_a.ToString();
                }
                else if (eintrdef.EintrTyp == "int")
                {
                    ++c_int;
                    eigenschaftsstandart = "WInt" + c_int.ToString();
                }
                else if (eintrdef.EintrTyp == "JaNein")
                {
                    // Flag entries are identified by the literal "JaNein".
                    ++jnc;
                    eigenschaftsstandart = "WJaNein" + jnc.ToString();
                }
                else if (eintrdef.EintrTyp == "string")
                {
                    ++tstrc;
                    eigenschaftsstandart = "WString" + tstrc.ToString();
                }
                // A validation command is registered only when at least one bound is active. It
                // passes both flags and both values, so an inactive bound's value travels along
                // unchanged.
                if (eintrdef.MinWertAktiv || eintrdef.MaxWertAktiv)
                {
                    // The validation command is keyed by the generated slot name, the same string
                    // handed to the PropertyCommand below, not by the entry's display name.
                    PropertyValidationCommands.Add(new PropertyValidationCommand(eigenschaftsstandart, eintrdef.MinWertAktiv, eintrdef.MinWert, eintrdef.MaxWertAktiv, eintrdef.MaxWert));
                }
                // One PropertyCommand is added per menu entry, including entries whose type left
                // the slot name empty. It carries the display name, id, visibility, read-only
                // flag, order, description, slot name, DDname, both menu arrays and UmrandZahl.
                PropertyCommands.Add(new PropertyCommand(eigenschaftsname, eigenschaftsid, eigenschaftsvisib, eigenschaftsronly, eigenschaftspo,
                        eigenschaftsbeschreibung, eigenschaftsstandart,
                        eigenschaftsdd_name, eintrdef.EOWpdmenu,eintrdef.EOlvmenu,eintrdef.UmrandZahl));


            }

        }

        /// <summary>
        /// Does not chain to the parameterless constructor, so every field is assigned here. The
        /// values are read through aeo's properties, so each one is what aeo's entry list holds at
        /// that moment, or the type's fallback for slots without an entry.
        /// </summary>
        public AllgErwObjekt(AllgErwObjekt aeo)
        {
            // Reading aeo.WDouble1 also refreshes aeo's own wdouble1 field as a side effect of its
            // getter.
            this.wdouble1 = aeo.WDouble1;
            this.wdouble2 = aeo.WDouble2;
            this.wdouble3 = aeo.WDouble3;
            this.wdouble4 = aeo.WDouble4;
            this.wdouble5 = aeo.WDouble5;
            this.wdouble6 = aeo.WDouble6;
            this.wdouble7 = aeo.WDouble7;
            this.wdouble8 = aeo.WDouble8;
            this.wdouble9 = aeo.WDouble9;
            this.wdouble10 = aeo.WDouble10;
            this.wdouble_a1 = aeo.WDouble_a1;
            this.wdouble_a2 = aeo.WDouble_a2;
            this.wdouble_a3 = aeo.WDouble_a3;
            this.wdouble_a4 = aeo.WDouble_a4;
            this.wdouble_a5 = aeo.WDouble_a5;
            this.wdouble_a6 = aeo.WDouble_a6;
            this.wdouble_a7 = aeo.WDouble_a7;
            this.wdouble_a8 = aeo.WDouble_a8;
            this.wdouble_a9 = aeo.WDouble_a9;
            this.wdouble_a10 = aeo.WDouble_a10;
            // For example, a flag slot with no entry in aeo arrives here as true, even if aeo's
            // field had been set to false.
            this.wjanein1 = aeo.WJaNein1;
            this.wjanein2 = aeo.WJaNein2;
            this.wjanein3 = aeo.WJaNein3;
            this.wjanein4 = aeo.WJaNein4;
            this.wjanein5 = aeo.WJaNein5;
            this.wjanein6 = aeo.WJaNein6;
            this.wjanein7 = aeo.WJaNein7;
            this.wjanein8 = aeo.WJaNein8;
            this.wjanein9 = aeo.WJaNein9;
            this.wjanein10 = aeo.WJaNein10;
            this.wpdmenu1 = aeo.WPDmenu1;
            this.wpdmenu2 = aeo.WPDmenu2;
            this.wpdmenu3 = aeo.WPDmenu3;
            this.wpdmenu4 = aeo.WPDmenu4;
            this.wpdmenu5 = aeo.WPDmenu5;
            this.wpdmenu6 = aeo.WPDmenu6;
            this.wpdmenu7 = aeo.WPDmenu7;
            this.wpdmenu8 = aeo.WPDmenu8;
            this.wpdmenu9 = aeo.WPDmenu9;
            this.wpdmenu10 = aeo.WPDmenu10;
            this.wlvmenu1 = aeo.WLVmenu1;
            this.wlvmenu2 = aeo.WLVmenu2;
            this.wlvmenu3 = aeo.WLVmenu3;
            this.wlvmenu4 = aeo.WLVmenu4;
            this.wlvmenu5 = aeo.WLVmenu5;
            this.wlvmenu6 = aeo.WLVmenu6;
            this.wlvmenu7 = aeo.WLVmenu7;
            this.wlvmenu8 = aeo.WLVmenu8;
            this.wlvmenu9 = aeo.WLVmenu9;
            this.wlvmenu10 = aeo.WLVmenu10;
            this.wint1 = aeo.WInt1;
            this.wint2 = aeo.WInt2;
            this.wint3 = aeo.WInt3;
            this.wint4 = aeo.WInt4;
            this.wint5 = aeo.WInt5;
            this.wint6 = aeo.WInt6;
            this.wint7 = aeo.WInt7;
            this.wint8 = aeo.WInt8;
            this.wint9 = aeo.WInt9;
            this.wint10 = aeo.WInt10;
            this.wstring1 = aeo.WString1;
            this.wstring2 = aeo.WString2;
            this.wstring3 = aeo.WString3;
            this.wstring4 = aeo.WString4;
            this.wstring5 = aeo.WString5;
            this.wstring6 = aeo.WString6;
            this.wstring7 = aeo.WString7;
            this.wstring8 = aeo.WString8;
            this.wstring9 = aeo.WString9;
            this.wstring10 = aeo.WString10;

            // The identifiers are read through the getter methods, since the fields are private to
            // each instance's state.
            this.idobjektname = aeo.GetIDObjektName();
            this.ideoname = aeo.GetIDeoName();
            // Each PropertyCommand is rebuilt through its copy constructor, so the new object gets
            // new command instances rather than aeo's.
            for (int i = 0; i < aeo.PropertyCommands.Count; ++i)
            {
                
                PropertyCommand pc = aeo.PropertyCommands[i];
                PropertyCommand pcneu = new PropertyCommand(pc);
                PropertyCommands.Add(pcneu);
            }
            // Validation commands are copied through IValidationCommand.clone, so the copy keeps
            // the same bounds for the same slot names.
            for (int i = 0; i < aeo.PropertyValidationCommands.Count; ++i)
            {
                IValidationCommand pc = aeo.PropertyValidationCommands[i];
                IValidationCommand pcneu = pc.clone();
                PropertyValidationCommands.Add(pcneu);
            }
            // The list is created fresh here because this constructor does not run the
            // parameterless one.
            this.eintrageList = new ArrayList();
            // Entries are copied in the same order, so every slot number maps to the same kind of
            // entry as in aeo. Slot setters on the copy write into these new ErwObjEintrag
            // objects.
            for (int i = 0; i < aeo.AnzahlEintrage(); ++i)
            {
                ErwObjEintrag eoe = (ErwObjEintrag)aeo[i];
                ErwObjEintrag neueo = new ErwObjEintrag(eoe);
                this.eintrageList.Add(neueo);
            }
        }

     

        //Seach Eintrag nach Typ, Nummer und Ist-Wert in Eintragsliste
        public double SuchenEintragAusListDouble(int nr, double dw, bool getw)
        {

            // nr counts from 1 and covers only entries whose EintrTyp is "double". For example,
            // with types string, double, int, double and nr 2, the first double sees pccount 1, no
            // match, and raises it to 2, so the double at index 3 matches.
            int pccount = 1;
            ;
            // An empty list skips the loop and yields the fallback.
            for (int i = 0; i < this.eintrageList.Count; ++i)
            {
                // The cast requires every list element to be an ErwObjEintrag.
                ErwObjEintrag eoe = (ErwObjEintrag)this.eintrageList[i];
                if (eoe.EintrTyp == "double" && pccount == nr)
                {

                    // With getw true, the entry's EOWdouble is returned and dw is ignored. With
                    // getw false, dw is stored and the loop ends, so the method returns 0, a
                    // result the setters discard.
                    if (getw == true)
                    {
                        return eoe.EOWdouble;
                    }
                    else
                    {
                        eoe.EOWdouble = dw;
                        // EOWstring is rebuilt together with the number, formatted by
                        // NBaseKonverter.DoubleStelleUmrandung using this entry's own UmrandZahl,
                        // so the text form follows every write.
                        eoe.EOWstring = NBaseKonverter.DoubleStelleUmrandung(dw, eoe.UmrandZahl );
                        break;
                    }
                }
                // The counter advances after the match test, so the matched entry is the nr-th one
                // and later entries are never visited.
                if (eoe.EintrTyp == "double")
                    ++pccount;

            }
            // Reached after a write, when nr is 0 or negative, or when nr is larger than the
            // number of "double" entries. A getter then caches 0.
            return 0;
        }
        //Seach Eintrag nach Typ, Nummer und Ist-Wert in Eintragsliste
        public double SuchenEintragAusListDouble_a(int nr, double dw, bool getw)
        {

            // Same walk as the plain double search, but it counts only "double_a" entries. For
            // example, a list with types double_a, double, double_a gives nr 2 the entry at index
            // 2.
            int pccount = 1;
            ;
            for (int i = 0; i < this.eintrageList.Count; ++i)
            {
                ErwObjEintrag eoe = (ErwObjEintrag)this.eintrageList[i];
                if (eoe.EintrTyp == "double_a" && pccount == nr)
                {

                    if (getw == true)
                    {
                        return eoe.EOWdouble;
                    }
                    else
                    {
                        eoe.EOWdouble = dw;
                        // The write path formats the text the same way as for plain doubles, using
                        // the entry's UmrandZahl.
                        eoe.EOWstring = NBaseKonverter.DoubleStelleUmrandung(dw, eoe.UmrandZahl);
                        break;
                    }
                }
                if (eoe.EintrTyp == "double_a")
                    ++pccount;

            }
            // Fallback 0, as for plain doubles.
            return 0;
        }
    
        //Seach Eintrag nach Typ, Nummer und Ist-Wert in Eintragsliste
        public string SuchenEintragAusListPDMenu(int nr, string dw, bool getw)
        {

            // Counts only "DropMenu" entries, starting at 1.
            int pccount = 1;
           ;
            for (int i = 0; i < this.eintrageList.Count; ++i)
            {
                ErwObjEintrag eoe = (ErwObjEintrag)this.eintrageList[i];
                if (eoe.EintrTyp == "DropMenu" && pccount == nr)
                {

                    if (getw == true)
                    {
                        // A read returns the entry's text form; EOWint is not consulted.
                        return eoe.EOWstring;
                    }
                    else
                    {
                        // The text is stored first, so it is kept even if it is not found among
                        // the menu items below.
                        eoe.EOWstring = dw;
                        // dw's position in EOWpdmenu becomes EOWint. The comparison is exact and
                        // ordinal, and the first equal item wins. For example, items "A", "B", "C"
                        // and dw "B" give EOWint 1. If no item matches, EOWint keeps its previous
                        // value. EOWpdmenu must not be null on a write, because its Length is
                        // read.
                        for (int ic = 0; ic < eoe.EOWpdmenu.Length; ++ic)
                        {
                            if (dw == eoe.EOWpdmenu[ic])
                            {
                                eoe.EOWint = ic;
                                break;
                            }
                        }
                        break;
                    }
                }
                if (eoe.EintrTyp == "DropMenu")
                    ++pccount;
                
            }
            // Fallback for reads that find no nr-th "DropMenu" entry; the setter discards it on
            // writes.
            return String.Empty;
        }
        //Seach Eintrag nach Typ, Nummer und Ist-Wert in Eintragsliste
        public string SuchenEintragAusListListViewMenu(int nr, string dw, bool getw)
        {

            // Counts only "ListView" entries, starting at 1, independently of the drop-menu
            // numbering.
            int pccount = 1;
            ;
            for (int i = 0; i < this.eintrageList.Count; ++i)
            {
                ErwObjEintrag eoe = (ErwObjEintrag)this.eintrageList[i];
                if (eoe.EintrTyp == "ListView" && pccount == nr)
                {

                    if (getw == true)
                    {
                        return eoe.EOWstring;
                    }
                    else
                    {
                        // The text is stored before the index search, as in the drop-menu write.
                        eoe.EOWstring = dw;
                        // The position is looked up in the entry's EOWpdmenu array and stored in
                        // EOWint, first match wins. An unmatched text leaves EOWint unchanged.
                        for (int ic = 0; ic < eoe.EOWpdmenu.Length; ++ic)
                        {
                            if (dw == eoe.EOWpdmenu[ic])
                            {
                                eoe.EOWint = ic;
                                break;
                            }
                        }
                        break;
                    }
                }
                if (eoe.EintrTyp == "ListView")
                    ++pccount;

            }
            // Fallback String.Empty for reads with no matching "ListView" entry.
            return String.Empty;
        }

        //Seach Eintrag nach Typ, Nummer und Ist-Wert in Eintragsliste
        public bool SuchenEintragAusListJaNein(int nr, bool dw, bool getw)
        {

            // Counts only "JaNein" entries, starting at 1.
            int pccount = 1;
           ;
            for (int i = 0; i < this.eintrageList.Count; ++i)
            {
                ErwObjEintrag eoe = (ErwObjEintrag)this.eintrageList[i];
                if (eoe.EintrTyp == "JaNein" && pccount == nr)
                {

                    if (getw == true)
                    {
                        return eoe.EOWjanein;
                    }
                    else
                    {
                        eoe.EOWjanein = dw;
                        // EOWstring receives bool.ToString(), which is "True" or "False", so the
                        // flag's text form matches the new value.
                        eoe.EOWstring = dw.ToString();
                        break;
                    }
                }
                if (eoe.EintrTyp == "JaNein")
                    ++pccount;
                
            }
            // The fallback is true, not false, so an unmatched flag slot reads as set, and a
            // getter stores true into its field.
            return true;
        }
        //Seach Eintrag nach Typ, Nummer und Ist-Wert in Eintragsliste
        public int SuchenEintragAusListInt(int nr, int dw, bool getw)
        {

            // Counts only "int" entries, starting at 1.
            int pccount = 1;
            ;
            for (int i = 0; i < this.eintrageList.Count; ++i)
            {
                ErwObjEintrag eoe = (ErwObjEintrag)this.eintrageList[i];
                if (eoe.EintrTyp == "int" && pccount == nr)
                {

                    if (getw == true)
                    {
                        return eoe.EOWint;
                    }
                    else
                    {
                        // The number and its text form are updated together. For example, dw 42
                        // stores EOWint 42 and EOWstring "42".
                        eoe.EOWint = dw;
                        eoe.EOWstring = dw.ToString();
                        break;
                    }
                }
                if (eoe.EintrTyp == "int")
                    ++pccount;
                
            }
            // Fallback 0 for reads with no nr-th "int" entry.
            return 0;
        }
        //Seach Eintrag nach Typ, Nummer und Ist-Wert in Eintragsliste
        public string SuchenEintragAusListString(int nr, string dw, bool getw)
        {

            // Counts only "string" entries, starting at 1.
            int pccount = 1;
            ;
            for (int i = 0; i < this.eintrageList.Count; ++i)
            {
                ErwObjEintrag eoe = (ErwObjEintrag)this.eintrageList[i];
                if (eoe.EintrTyp == "string" && pccount == nr)
                {

                    if (getw == true)
                    {
                        return eoe.EOWstring;

                    }
                    else
                    {
                        // Only EOWstring is written; string entries have no numeric member to keep
                        // in step.
                        eoe.EOWstring = dw;
                        break;

                    }
                }
                if (eoe.EintrTyp == "string")
                    ++pccount;
            }
            // Fallback String.Empty for reads with no nr-th "string" entry.
            return String.Empty;

        }

        /// <summary>
        /// The index is the raw list position across all types, unlike the per-type numbering of
        /// the slot searches. The setter accepts any object, but the search methods cast every
        /// element to ErwObjEintrag, so anything else makes later slot access throw. An index
        /// outside 0 to Count-1 throws ArgumentOutOfRangeException from ArrayList.
        /// </summary>
        public object this[int ind]
        {
            get
            {
                return (object)this.eintrageList[ind];
            }
            set
            {
                // Replacing an element with an entry of a different EintrTyp shifts the slot
                // numbering of both the old and the new type.
                this.eintrageList[ind] = (object)value;
            }
            
        }

        /// <summary>
        /// Appends at the end, so the new entry takes the next free slot number of its EintrTyp.
        /// There is no check for duplicates.
        /// </summary>
        public void AddNeuEintrag(ErwObjEintrag eintrdef)
        {
                this.eintrageList.Add((object)eintrdef);
        }

        
        /// <summary>
        /// Counts entries of every type together; the copy constructor uses it as its loop bound.
        /// </summary>
        public int AnzahlEintrage()
        {
            return this.eintrageList.Count;
        }

        /// <summary>
        /// Linear search that returns the first entry whose EintrName equals name exactly, or null.
        /// When names repeat, only the earliest entry can be found here.
        /// </summary>
        public ErwObjEintrag SuchenEintragNachName(string name)
        {
            for (int i = 0; i < this.eintrageList.Count; ++i)
            {
                if (((ErwObjEintrag)this.eintrageList[i]).EintrName == name)
                {
                    return (ErwObjEintrag)this.eintrageList[i];
                }
            }

            return null;
        }

        /// <summary>
        /// Same first-match search, but on EintrID; the parameter is compared with the id despite
        /// its name. Returns null when no id matches.
        /// </summary>
        public ErwObjEintrag SuchenEintragNachID(string name)
        {
            for (int i = 0; i < this.eintrageList.Count; ++i)
            {
                if (((ErwObjEintrag)this.eintrageList[i]).EintrID == name)
                {
                    return (ErwObjEintrag)this.eintrageList[i];
                }
            }
            return null;
        }
        /// <summary>
        /// First-match search on EO_hgBezeichnung, returning null when no entry carries hgname.
        /// </summary>
        public ErwObjEintrag SuchenEintragHGBezeichnung(string hgname)
        {
            for (int i = 0; i < this.eintrageList.Count; ++i)
            {
                if (((ErwObjEintrag)this.eintrageList[i]).EO_hgBezeichnung == hgname)
                {
                    return (ErwObjEintrag)this.eintrageList[i];
                }
            }
            return null;
        }
    
        /// <summary>
        /// Returns the stored identifier unchanged; the copy constructor reads it through here.
        /// </summary>
        public string GetIDObjektName()
        {
            return this.idobjektname;
        }

        /// <summary>
        /// Overwrites the identifier with no validation; a null argument is stored as null.
        /// </summary>
        public void SetIDObjektName(string strid)
        {
            this.idobjektname = strid;
        }

        public string GetIDeoName()
        {
            return this.ideoname;
        }

        /// <summary>
        /// Overwrites the second identifier as given, with no check.
        /// </summary>
        public void SetIDeoName(string strid)
        {
            this.ideoname = strid;
        }

        /// <summary>
        /// Category puts all slots under one heading, and Fdouble is the converter for plain double
        /// slots. The getter refreshes the mirror from the first "double" entry; the setter writes
        /// the mirror first and then the entry.
        /// </summary>
        [
        Category("Erweiterbare Objekt"),
        TypeConverter(typeof(Fdouble))
        ]
        public double WDouble1
        {
            get
            {
                    // For example, with double entries holding 1.5 and 2.0, this returns 1.5 and
                    // stores it in wdouble1.
                    this.wdouble1 = SuchenEintragAusListDouble(1, this.wdouble1, true); 
                    return this.wdouble1;

            }
            set
            {
                    // Field first, entry second. If no first "double" entry exists, only the field
                    // changes, and the next read resets it to 0.
                    this.wdouble1 = value;
                    SuchenEintragAusListDouble(1, this.wdouble1, false); 
              
                    
            }
        }

        [
       Category("Erweiterbare Objekt"),
       TypeConverter(typeof(Fdouble))
        ]
        public double WDouble2
        {
            get
            {
                    // Reads the second "double" entry. With only one double entry in the list,
                    // this yields 0.
                    this.wdouble2 = SuchenEintragAusListDouble(2, this.wdouble2, true); 
                    return this.wdouble2;

            }
            set
            {
                    this.wdouble2 = value;
                    SuchenEintragAusListDouble(2, this.wdouble2, false); 
              
                    
            }
        }

        [
       Category("Erweiterbare Objekt"),
       TypeConverter(typeof(Fdouble))
        ]
        public double WDouble3
        {
            get
            {
                    // For example, with double entries 1.5, 2.0 and 7, slot 3 returns 7 regardless
                    // of entries of other types in between.
                    this.wdouble3 = SuchenEintragAusListDouble(3, this.wdouble3, true); 
                    return this.wdouble3;

            }
            set
            {
                    this.wdouble3 = value;
                    SuchenEintragAusListDouble(3, this.wdouble3, false); 
              
                    
            }
        }

        [
       Category("Erweiterbare Objekt"),
       TypeConverter(typeof(Fdouble))
        ]
        public double WDouble4
        {
            get
            {
                    this.wdouble4 = SuchenEintragAusListDouble(4, this.wdouble4, true); 
                    return this.wdouble4;

            }
            set
            {
                    this.wdouble4 = value;
                    // The write also refreshes the entry's EOWstring via its UmrandZahl, so the
                    // entry's text changes together with this slot.
                    SuchenEintragAusListDouble(4, this.wdouble4, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
       TypeConverter(typeof(Fdouble))
        ]
        public double WDouble5
        {
            get
            {
                    this.wdouble5 = SuchenEintragAusListDouble(5, this.wdouble5, true); 
                    return this.wdouble5;

            }
            set
            {
                    this.wdouble5 = value;
                    SuchenEintragAusListDouble(5, this.wdouble5, false); 
              
                    
            }
        }

        [
         Category("Erweiterbare Objekt"),
       TypeConverter(typeof(Fdouble))
        ]
        public double WDouble6
        {
            get
            {
                    // A set followed by a get returns value only when a sixth "double" entry
                    // exists; otherwise the get returns 0.
                    this.wdouble6 = SuchenEintragAusListDouble(6, this.wdouble6, true); 
                    return this.wdouble6;

            }
            set
            {
                    this.wdouble6 = value;
                    SuchenEintragAusListDouble(6, this.wdouble6, false); 
              
                    
            }
        }

        [
         Category("Erweiterbare Objekt"),
       TypeConverter(typeof(Fdouble))
        ]
        public double WDouble7
        {
            get
            {
                    this.wdouble7 = SuchenEintragAusListDouble(7, this.wdouble7, true); 
                    return this.wdouble7;

            }
            set
            {
                    this.wdouble7 = value;
                    SuchenEintragAusListDouble(7, this.wdouble7, false); 
              
                    
            }
        }

        [
         Category("Erweiterbare Objekt"),
       TypeConverter(typeof(Fdouble))
        ]
        public double WDouble8
        {
            get
            {
                    this.wdouble8 = SuchenEintragAusListDouble(8, this.wdouble8, true); 
                    return this.wdouble8;

            }
            set
            {
                    this.wdouble8 = value;
                    SuchenEintragAusListDouble(8, this.wdouble8, false); 
              
                    
            }
        }

        [
         Category("Erweiterbare Objekt"),
       TypeConverter(typeof(Fdouble))
        ]
        public double WDouble9
        {
            get
            {
                    this.wdouble9 = SuchenEintragAusListDouble(9, this.wdouble9, true); 
                    return this.wdouble9;

            }
            set
            {
                    this.wdouble9 = value;
                    SuchenEintragAusListDouble(9, this.wdouble9, false); 
              
                    
            }
        }

        [
         Category("Erweiterbare Objekt"),
       TypeConverter(typeof(Fdouble))
        ]
        public double WDouble10
        {
            get
            {
                    // Slot 10 is the last double slot; the menu constructor names an eleventh
                    // double entry "WDouble11", and no property here carries that name.
                    this.wdouble10 = SuchenEintragAusListDouble(10, this.wdouble10, true); 
                    return this.wdouble10;

            }
            set
            {
                    this.wdouble10 = value;
                    SuchenEintragAusListDouble(10, this.wdouble10, false); 
              
                    
            }
        }
        /// <summary>
        /// Converter_Dimension replaces Fdouble for this kind. The slot number counts only
        /// "double_a" entries, independent of plain doubles.
        /// </summary>
        [
       Category("Erweiterbare Objekt"),
       TypeConverter(typeof(Converter_Dimension))
        ]
        public double WDouble_a1
        {
            get
            {
                // For example, with types double, double_a and a value 3.25 on the second entry,
                // this returns 3.25, because plain doubles are not counted.
                this.wdouble_a1 = SuchenEintragAusListDouble_a(1, this.wdouble_a1, true);
                return this.wdouble_a1;

            }
            set
            {
                this.wdouble_a1 = value;
                // The write reaches the first "double_a" entry's EOWdouble and EOWstring; the
                // return value is ignored.
                SuchenEintragAusListDouble_a(1, this.wdouble_a1, false);
            }
        }

        [
         Category("Erweiterbare Objekt"),
       TypeConverter(typeof(Converter_Dimension))
        ]
        public double WDouble_a2
        {
            get
            {
                this.wdouble_a2 = SuchenEintragAusListDouble_a(2, this.wdouble_a2, true);
                return this.wdouble_a2;

            }
            set
            {
                this.wdouble_a2 = value;
                SuchenEintragAusListDouble_a(2, this.wdouble_a2, false);
            }
        }

        [
         Category("Erweiterbare Objekt"),
       TypeConverter(typeof(Converter_Dimension))
        ]
        public double WDouble_a3
        {
            get
            {
                this.wdouble_a3 = SuchenEintragAusListDouble_a(3, this.wdouble_a3, true);
                return this.wdouble_a3;

            }
            set
            {
                this.wdouble_a3 = value;
                SuchenEintragAusListDouble_a(3, this.wdouble_a3, false);
            }
        }

        [
         Category("Erweiterbare Objekt"),
       TypeConverter(typeof(Converter_Dimension))
        ]
        public double WDouble_a4
        {
            get
            {
                this.wdouble_a4 = SuchenEintragAusListDouble_a(4, this.wdouble_a4, true);
                return this.wdouble_a4;

            }
            set
            {
                this.wdouble_a4 = value;
                SuchenEintragAusListDouble_a(4, this.wdouble_a4, false);
            }
        }

        [
        Category("Erweiterbare Objekt"),
       TypeConverter(typeof(Converter_Dimension))
        ]
        public double WDouble_a5
        {
            get
            {
                // Returns 0 when fewer than five "double_a" entries exist, and the mirror takes
                // that 0.
                this.wdouble_a5 = SuchenEintragAusListDouble_a(5, this.wdouble_a5, true);
                return this.wdouble_a5;

            }
            set
            {
                this.wdouble_a5 = value;
                SuchenEintragAusListDouble_a(5, this.wdouble_a5, false);
            }
        }

        [
         Category("Erweiterbare Objekt"),
       TypeConverter(typeof(Converter_Dimension))
        ]
        public double WDouble_a6
        {
            get
            {
                this.wdouble_a6 = SuchenEintragAusListDouble_a(6, this.wdouble_a6, true);
                return this.wdouble_a6;

            }
            set
            {
                this.wdouble_a6 = value;
                SuchenEintragAusListDouble_a(6, this.wdouble_a6, false);
            }
        }

        [
         Category("Erweiterbare Objekt"),
       TypeConverter(typeof(Converter_Dimension))
        ]
        public double WDouble_a7
        {
            get
            {
                this.wdouble_a7 = SuchenEintragAusListDouble_a(7, this.wdouble_a7, true);
                return this.wdouble_a7;

            }
            set
            {
                this.wdouble_a7 = value;
                SuchenEintragAusListDouble_a(7, this.wdouble_a7, false);
            }
        }

        [
         Category("Erweiterbare Objekt"),
       TypeConverter(typeof(Converter_Dimension))
        ]
        public double WDouble_a8
        {
            get
            {
                this.wdouble_a8 = SuchenEintragAusListDouble_a(8, this.wdouble_a8, true);
                return this.wdouble_a8;

            }
            set
            {
                this.wdouble_a8 = value;
                SuchenEintragAusListDouble_a(8, this.wdouble_a8, false);
            }
        }

        [
         Category("Erweiterbare Objekt"),
       TypeConverter(typeof(Converter_Dimension))
        ]
        public double WDouble_a9
        {
            get
            {
                this.wdouble_a9 = SuchenEintragAusListDouble_a(9, this.wdouble_a9, true);
                return this.wdouble_a9;

            }
            set
            {
                this.wdouble_a9 = value;
                SuchenEintragAusListDouble_a(9, this.wdouble_a9, false);
            }
        }

        [
         Category("Erweiterbare Objekt"),
       TypeConverter(typeof(Converter_Dimension))
        ]
        public double WDouble_a10
        {
            get
            {
                // Last "double_a" slot; numbering stops at 10 for this kind as well.
                this.wdouble_a10 = SuchenEintragAusListDouble_a(10, this.wdouble_a10, true);
                return this.wdouble_a10;

            }
            set
            {
                this.wdouble_a10 = value;
                SuchenEintragAusListDouble_a(10, this.wdouble_a10, false);
            }
        }       
        /// <summary>
        /// Flag slots pair __CheckBoxConverter with the __CheckBoxEditor UITypeEditor. The getter
        /// reads the first "JaNein" entry and the setter writes EOWjanein plus its "True" or
        /// "False" text.
        /// </summary>
        [
        Category("Erweiterbare Objekt"),
        TypeConverter(typeof(__CheckBoxConverter)),
        Editor(typeof(__CheckBoxEditor), typeof(System.Drawing.Design.UITypeEditor))
        ]
        public bool WJaNein1
        {
            get
            {
                    // With no "JaNein" entry in the list, this returns true, so a flag set to
                    // false without a backing entry reads back as true.
                    this.wjanein1 = SuchenEintragAusListJaNein(1, this.wjanein1, true); 
                    return this.wjanein1;

            }
            set
            {
                    this.wjanein1 = value;
                    // The search's return value is discarded; writing only has an effect when the
                    // first flag entry exists.
                    SuchenEintragAusListJaNein(1, this.wjanein1, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
        TypeConverter(typeof(__CheckBoxConverter)),
        Editor(typeof(__CheckBoxEditor), typeof(System.Drawing.Design.UITypeEditor))
        ]
        public bool WJaNein2
        {
            get
            {
                    this.wjanein2 = SuchenEintragAusListJaNein(2, this.wjanein2, true); 
                    return this.wjanein2;

            }
            set
            {
                    this.wjanein2 = value;
                    SuchenEintragAusListJaNein(2, this.wjanein2, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
         TypeConverter(typeof(__CheckBoxConverter)),
        Editor(typeof(__CheckBoxEditor), typeof(System.Drawing.Design.UITypeEditor))
        ]
        public bool WJaNein3
        {
            get
            {
                    this.wjanein3 = SuchenEintragAusListJaNein(3, this.wjanein3, true); 
                    return this.wjanein3;

            }
            set
            {
                    this.wjanein3 = value;
                    SuchenEintragAusListJaNein(3, this.wjanein3, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
         TypeConverter(typeof(__CheckBoxConverter)),
        Editor(typeof(__CheckBoxEditor), typeof(System.Drawing.Design.UITypeEditor))
        ]
        public bool WJaNein4
        {
            get
            {
                    this.wjanein4 = SuchenEintragAusListJaNein(4, this.wjanein4, true); 
                    return this.wjanein4;

            }
            set
            {
                    this.wjanein4 = value;
                    SuchenEintragAusListJaNein(4, this.wjanein4, false); 
              
                    
            }
        }

        /// <summary>
        /// Same converter and editor as the other flag slots, listed in the opposite order.
        /// </summary>
        [
        Category("Erweiterbare Objekt"),
        Editor(typeof(__CheckBoxEditor), typeof(System.Drawing.Design.UITypeEditor)),
         TypeConverter(typeof(__CheckBoxConverter))
        ]
        public bool WJaNein5
        {
            get
            {
                    this.wjanein5 = SuchenEintragAusListJaNein(5, this.wjanein5, true); 
                    return this.wjanein5;

            }
            set
            {
                    this.wjanein5 = value;
                    SuchenEintragAusListJaNein(5, this.wjanein5, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
         TypeConverter(typeof(__CheckBoxConverter)),
        Editor(typeof(__CheckBoxEditor), typeof(System.Drawing.Design.UITypeEditor))
        ]
        public bool WJaNein6
        {
            get
            {
                    // Reads the sixth "JaNein" entry; other entry types in between do not shift
                    // the count.
                    this.wjanein6 = SuchenEintragAusListJaNein(6, this.wjanein6, true); 
                    return this.wjanein6;

            }
            set
            {
                    this.wjanein6 = value;
                    SuchenEintragAusListJaNein(6, this.wjanein6, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
         TypeConverter(typeof(__CheckBoxConverter)),
        Editor(typeof(__CheckBoxEditor), typeof(System.Drawing.Design.UITypeEditor))
        ]
        public bool WJaNein7
        {
            get
            {
                    this.wjanein7 = SuchenEintragAusListJaNein(7, this.wjanein7, true); 
                    return this.wjanein7;

            }
            set
            {
                    this.wjanein7 = value;
                    SuchenEintragAusListJaNein(7, this.wjanein7, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
        Editor(typeof(__CheckBoxEditor), typeof(System.Drawing.Design.UITypeEditor)),
         TypeConverter(typeof(__CheckBoxConverter))
        ]
        public bool WJaNein8
        {
            get
            {
                    this.wjanein8 = SuchenEintragAusListJaNein(8, this.wjanein8, true); 
                    return this.wjanein8;

            }
            set
            {
                    this.wjanein8 = value;
                    SuchenEintragAusListJaNein(8, this.wjanein8, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
        Editor(typeof(__CheckBoxEditor), typeof(System.Drawing.Design.UITypeEditor)),
         TypeConverter(typeof(__CheckBoxConverter))
        ]
        public bool WJaNein9
        {
            get
            {
                    this.wjanein9 = SuchenEintragAusListJaNein(9, this.wjanein9, true); 
                    return this.wjanein9;

            }
            set
            {
                    this.wjanein9 = value;
                    SuchenEintragAusListJaNein(9, this.wjanein9, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
         TypeConverter(typeof(__CheckBoxConverter)),
        Editor(typeof(__CheckBoxEditor), typeof(System.Drawing.Design.UITypeEditor))
        ]
        public bool WJaNein10
        {
            get
            {
                    // Last flag slot; a menu with more than ten JaNein entries produces names
                    // beyond this range.
                    this.wjanein10 = SuchenEintragAusListJaNein(10, this.wjanein10, true); 
                    return this.wjanein10;

            }
            set
            {
                    this.wjanein10 = value;
                    SuchenEintragAusListJaNein(10, this.wjanein10, false); 
              
                    
            }
        }
        

        /// <summary>
        /// Drop-menu slots use FNameConverter. The getter returns the first "DropMenu" entry's
        /// text, and the setter stores the text and records its item position in the entry's
        /// EOWint.
        /// </summary>
        [
        Category("Erweiterbare Objekt"),
        TypeConverter(typeof(FNameConverter))
        ]
        public string WPDmenu1
        {
            get
            {
                // With no "DropMenu" entry, this returns String.Empty and the mirror becomes
                // empty.
                this.wpdmenu1 = SuchenEintragAusListPDMenu(1, this.wpdmenu1, true);
                return this.wpdmenu1;

            }
            set
            {
                    // A text that is none of the entry's EOWpdmenu items is still stored, and the
                    // entry's EOWint keeps its earlier position.
                    this.wpdmenu1 = value;
                    SuchenEintragAusListPDMenu(1, this.wpdmenu1, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
        TypeConverter(typeof(FNameConverter))
        ]
        public string WPDmenu2
        {
            get
            {
                    // For example, with items "Nord", "Sued" on the second drop-menu entry and a
                    // stored text "Sued", this returns "Sued"; the earlier write would have set
                    // EOWint to 1.
                    this.wpdmenu2 = SuchenEintragAusListPDMenu(2, this.wpdmenu2, true); 
                    return this.wpdmenu2;

            }
            set
            {
                    this.wpdmenu2 = value;
                    SuchenEintragAusListPDMenu(2, this.wpdmenu2, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
        TypeConverter(typeof(FNameConverter))
        ]
        public string WPDmenu3
        {
            get
            {
                    this.wpdmenu3 = SuchenEintragAusListPDMenu(3, this.wpdmenu3, true); 
                    return this.wpdmenu3;

            }
            set
            {
                    this.wpdmenu3 = value;
                    SuchenEintragAusListPDMenu(3, this.wpdmenu3, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
        TypeConverter(typeof(FNameConverter))
        ]
        public string WPDmenu4
        {
            get
            {
                    this.wpdmenu4 = SuchenEintragAusListPDMenu(4, this.wpdmenu4, true); 
                    return this.wpdmenu4;

            }
            set
            {
                    this.wpdmenu4 = value;
                    SuchenEintragAusListPDMenu(4, this.wpdmenu4, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
        TypeConverter(typeof(FNameConverter))
        ]
        public string WPDmenu5
        {
            get
            {
                    this.wpdmenu5 = SuchenEintragAusListPDMenu(5, this.wpdmenu5, true); 
                    return this.wpdmenu5;

            }
            set
            {
                    this.wpdmenu5 = value;
                    SuchenEintragAusListPDMenu(5, this.wpdmenu5, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
        TypeConverter(typeof(FNameConverter))
        ]
        public string WPDmenu6
        {
            get
            {
                    this.wpdmenu6 = SuchenEintragAusListPDMenu(6, this.wpdmenu6, true); 
                    return this.wpdmenu6;

            }
            set
            {
                    this.wpdmenu6 = value;
                    SuchenEintragAusListPDMenu(6, this.wpdmenu6, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
        TypeConverter(typeof(FNameConverter))
        ]
        public string WPDmenu7
        {
            get
            {
                    this.wpdmenu7 = SuchenEintragAusListPDMenu(7, this.wpdmenu7, true); 
                    return this.wpdmenu7;

            }
            set
            {
                    this.wpdmenu7 = value;
                    SuchenEintragAusListPDMenu(7, this.wpdmenu7, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
        TypeConverter(typeof(FNameConverter))
        ]
        public string WPDmenu8
        {
            get
            {
                    this.wpdmenu8 = SuchenEintragAusListPDMenu(8, this.wpdmenu8, true); 
                    return this.wpdmenu8;

            }
            set
            {
                    this.wpdmenu8 = value;
                    SuchenEintragAusListPDMenu(8, this.wpdmenu8, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
        TypeConverter(typeof(FNameConverter))
        ]
        public string WPDmenu9
        {
            get
            {
                    this.wpdmenu9 = SuchenEintragAusListPDMenu(9, this.wpdmenu9, true); 
                    return this.wpdmenu9;

            }
            set
            {
                    this.wpdmenu9 = value;
                    SuchenEintragAusListPDMenu(9, this.wpdmenu9, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
       TypeConverter(typeof(FNameConverter))
        ]
        public string WPDmenu10
        {
            get
            {
                    // Last drop-menu slot; the numbering counts only "DropMenu" entries.
                    this.wpdmenu10 = SuchenEintragAusListPDMenu(10, this.wpdmenu10, true); 
                    return this.wpdmenu10;

            }
            set
            {
                    this.wpdmenu10 = value;
                    SuchenEintragAusListPDMenu(10, this.wpdmenu10, false); 
              
                    
            }
        }

        /// <summary>
        /// List-view slots use ListViewMenu_Editor as their UITypeEditor and FNameConverter for the
        /// text. Reads and writes go through the ListView search, which counts only "ListView"
        /// entries.
        /// </summary>
        [
        Category("Erweiterbare Objekt"),
        TypeConverter(typeof(FNameConverter)),
        Editor(typeof(ListViewMenu_Editor), typeof(System.Drawing.Design.UITypeEditor))
        ]
        public string WLVmenu1
        {
            get
            {
                // Returns String.Empty when no "ListView" entry exists, and the mirror takes that
                // value.
                this.wlvmenu1 = SuchenEintragAusListListViewMenu(1, this.wlvmenu1, true);
                return this.wlvmenu1;

            }
            set
            {
                    this.wlvmenu1 = value;
                    // The write stores the text and looks up its position in the entry's
                    // EOWpdmenu, which must be non-null for the write.
                    SuchenEintragAusListListViewMenu(1, this.wlvmenu1, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
        Editor(typeof(ListViewMenu_Editor), typeof(System.Drawing.Design.UITypeEditor)),
       TypeConverter(typeof(FNameConverter))
        ]
        public string WLVmenu2
        {
            get
            {
                    this.wlvmenu2 = SuchenEintragAusListListViewMenu(2, this.wlvmenu2, true); 
                    return this.wlvmenu2;

            }
            set
            {
                    this.wlvmenu2 = value;
                    SuchenEintragAusListListViewMenu(2, this.wlvmenu2, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
        Editor(typeof(ListViewMenu_Editor), typeof(System.Drawing.Design.UITypeEditor)),
        TypeConverter(typeof(FNameConverter))
        ]
        public string WLVmenu3
        {
            get
            {
                    this.wlvmenu3 = SuchenEintragAusListListViewMenu(3, this.wlvmenu3, true); 
                    return this.wlvmenu3;

            }
            set
            {
                    this.wlvmenu3 = value;
                    SuchenEintragAusListListViewMenu(3, this.wlvmenu3, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
        Editor(typeof(ListViewMenu_Editor), typeof(System.Drawing.Design.UITypeEditor)),
        TypeConverter(typeof(FNameConverter))
        ]
        public string WLVmenu4
        {
            get
            {
                    this.wlvmenu4 = SuchenEintragAusListListViewMenu(4, this.wlvmenu4, true); 
                    return this.wlvmenu4;

            }
            set
            {
                    this.wlvmenu4 = value;
                    SuchenEintragAusListListViewMenu(4, this.wlvmenu4, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
        Editor(typeof(ListViewMenu_Editor), typeof(System.Drawing.Design.UITypeEditor)),
        TypeConverter(typeof(FNameConverter))
        ]
        public string WLVmenu5
        {
            get
            {
                    // Reads the fifth "ListView" entry; drop-menu entries are not counted even
                    // though both kinds hold menu text.
                    this.wlvmenu5 = SuchenEintragAusListListViewMenu(5, this.wlvmenu5, true); 
                    return this.wlvmenu5;

            }
            set
            {
                    this.wlvmenu5 = value;
                    SuchenEintragAusListListViewMenu(5, this.wlvmenu5, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
        Editor(typeof(ListViewMenu_Editor), typeof(System.Drawing.Design.UITypeEditor)),
        TypeConverter(typeof(FNameConverter))
        ]
        public string WLVmenu6
        {
            get
            {
                    this.wlvmenu6 = SuchenEintragAusListListViewMenu(6, this.wlvmenu6, true); 
                    return this.wlvmenu6;

            }
            set
            {
                    this.wlvmenu6 = value;
                    SuchenEintragAusListListViewMenu(6, this.wlvmenu6, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
        Editor(typeof(ListViewMenu_Editor), typeof(System.Drawing.Design.UITypeEditor)),
        TypeConverter(typeof(FNameConverter))
        ]
        public string WLVmenu7
        {
            get
            {
                    this.wlvmenu7 = SuchenEintragAusListListViewMenu(7, this.wlvmenu7, true); 
                    return this.wlvmenu7;

            }
            set
            {
                    this.wlvmenu7 = value;
                    SuchenEintragAusListListViewMenu(7, this.wlvmenu7, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
        Editor(typeof(ListViewMenu_Editor), typeof(System.Drawing.Design.UITypeEditor)),
        TypeConverter(typeof(FNameConverter))
        ]
        public string WLVmenu8
        {
            get
            {
                    this.wlvmenu8 = SuchenEintragAusListListViewMenu(8, this.wlvmenu8, true); 
                    return this.wlvmenu8;

            }
            set
            {
                    this.wlvmenu8 = value;
                    SuchenEintragAusListListViewMenu(8, this.wlvmenu8, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
        Editor(typeof(ListViewMenu_Editor), typeof(System.Drawing.Design.UITypeEditor)),
        TypeConverter(typeof(FNameConverter))
        ]
        public string WLVmenu9
        {
            get
            {
                    this.wlvmenu9 = SuchenEintragAusListListViewMenu(9, this.wlvmenu9, true); 
                    return this.wlvmenu9;

            }
            set
            {
                    this.wlvmenu9 = value;
                    SuchenEintragAusListListViewMenu(9, this.wlvmenu9, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
        Editor(typeof(ListViewMenu_Editor), typeof(System.Drawing.Design.UITypeEditor)),
        TypeConverter(typeof(FNameConverter))
        ]
        public string WLVmenu10
        {
            get
            {
                    // Last list-view slot.
                    this.wlvmenu10 = SuchenEintragAusListListViewMenu(10, this.wlvmenu10, true);
                    return this.wlvmenu10;

            }
            set
            {
                    this.wlvmenu10 = value;
                    SuchenEintragAusListListViewMenu(10, this.wlvmenu10, false); 
              
                    
            }
        }

        /// <summary>
        /// Int slots use the Fint16 converter. The getter reads the first "int" entry's EOWint and
        /// the setter writes EOWint plus its text form.
        /// </summary>
        [
       Category("Erweiterbare Objekt"),
        TypeConverter(typeof(Fint16))
        ]
        public int WInt1
        {
            get
            {
                    // With no "int" entry, this returns 0 and the mirror becomes 0.
                    this.wint1 = SuchenEintragAusListInt(1, this.wint1,true); 
                    return this.wint1;

            }
            set
            {
                    this.wint1 = value;
                    // For example, setting 7 stores EOWint 7 and EOWstring "7" on the first "int"
                    // entry, if one exists.
                    SuchenEintragAusListInt(1, this.wint1,false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
        TypeConverter(typeof(Fint16))
        ]
        public int WInt2
        {
            get
            {
                    this.wint2 = SuchenEintragAusListInt(2, this.wint2, true); 
                    return this.wint2;

            }
            set
            {
                    this.wint2 = value;
                    SuchenEintragAusListInt(2, this.wint2, false); 
              
                    
            }
        }

        [
       Category("Erweiterbare Objekt"),
        TypeConverter(typeof(Fint16))
        ]
        public int WInt3
        {
            get
            {
                    this.wint3 = SuchenEintragAusListInt(3, this.wint3, true); 
                    return this.wint3;

            }
            set
            {
                    this.wint3 = value;
                    SuchenEintragAusListInt(3, this.wint3, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
        TypeConverter(typeof(Fint16))
        ]
        public int WInt4
        {
            get
            {
                    this.wint4 = SuchenEintragAusListInt(4, this.wint4, true); 
                    return this.wint4;

            }
            set
            {
                    this.wint4 = value;
                    SuchenEintragAusListInt(4, this.wint4, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
         TypeConverter(typeof(Fint16))
        ]
        public int WInt5
        {
            get
            {
                    // Reads the fifth "int" entry; DropMenu entries also use EOWint, but they are
                    // not counted here.
                    this.wint5 = SuchenEintragAusListInt(5, this.wint5, true); 
                    return this.wint5;

            }
            set
            {
                    this.wint5 = value;
                    SuchenEintragAusListInt(5, this.wint5, false); 
              
                    
            }
        }

        [
         Category("Erweiterbare Objekt"),
        TypeConverter(typeof(Fint16))
        ]
        public int WInt6
        {
            get
            {
                    this.wint6 = SuchenEintragAusListInt(6, this.wint6, true); 
                    return this.wint6;

            }
            set
            {
                    this.wint6 = value;
                    SuchenEintragAusListInt(6, this.wint6, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
        TypeConverter(typeof(Fint16))
        ]
        public int WInt7
        {
            get
            {
                    this.wint7 = SuchenEintragAusListInt(7, this.wint7, true); 
                    return this.wint7;

            }
            set
            {
                    this.wint7 = value;
                    SuchenEintragAusListInt(7, this.wint7, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
         TypeConverter(typeof(Fint16))
        ]
        public int WInt8
        {
            get
            {
                    this.wint8 = SuchenEintragAusListInt(8, this.wint8, true); 
                    return this.wint8;

            }
            set
            {
                    this.wint8 = value;
                    SuchenEintragAusListInt(8, this.wint8, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
        TypeConverter(typeof(Fint16))
        ]
        public int WInt9
        {
            get
            {
                    this.wint9 = SuchenEintragAusListInt(9, this.wint9, true);
                    return this.wint9;

            }
            set
            {
                    this.wint9 = value;
                    SuchenEintragAusListInt(9, this.wint9, false); 
              
                    
            }
        }

        [
         Category("Erweiterbare Objekt"),
        TypeConverter(typeof(Fint16))
        ]
        public int WInt10
        {
            get
            {
                    // Last int slot.
                    this.wint10 = SuchenEintragAusListInt(10, this.wint10, true); 
                    return this.wint10;

            }
            set
            {
                    this.wint10 = value;
                    SuchenEintragAusListInt(10, this.wint10, false); 
              
                    
            }
        }

        /// <summary>
        /// String slots use the standard StringConverter. Only the entry's EOWstring is read and
        /// written.
        /// </summary>
        [
         Category("Erweiterbare Objekt"),
        TypeConverter(typeof(StringConverter))
        ]
        public string WString1
        {
            get
            {
                    // Returns String.Empty when no "string" entry exists; the mirror then becomes
                    // empty.
                    this.wstring1 = SuchenEintragAusListString(1, this.wstring1, true); 
                    return this.wstring1;

            }
            set
            {
                    this.wstring1 = value;
                    // A null value is stored in the field and in the entry's EOWstring as given.
                    SuchenEintragAusListString(1, this.wstring1, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
        TypeConverter(typeof(StringConverter))
        ]
        public string WString2
        {
            get
            {
                    this.wstring2 = SuchenEintragAusListString(2, this.wstring2, true); 
                    return this.wstring2;

            }
            set
            {
                    this.wstring2 = value;
                    SuchenEintragAusListString(2, this.wstring2, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
        TypeConverter(typeof(StringConverter))
        ]
        public string WString3
        {
            get
            {
                    this.wstring3 = SuchenEintragAusListString(3, this.wstring3, true); 
                    return this.wstring3;

            }
            set
            {
                    this.wstring3 = value;
                    SuchenEintragAusListString(3, this.wstring3, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
        TypeConverter(typeof(StringConverter))
        ]
        public string WString4
        {
            get
            {
                    this.wstring4 = SuchenEintragAusListString(4, this.wstring4, true); 
                    return this.wstring4;

            }
            set
            {
                    this.wstring4 = value;
                    SuchenEintragAusListString(4, this.wstring4, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
        TypeConverter(typeof(StringConverter))
        ]
        public string WString5
        {
            get
            {
                    // Reads the fifth "string" entry, counted among "string" entries only.
                    this.wstring5 = SuchenEintragAusListString(5, this.wstring5, true); 
                    return this.wstring5;

            }
            set
            {
                    this.wstring5 = value;
                    SuchenEintragAusListString(5, this.wstring5, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
        TypeConverter(typeof(StringConverter))
        ]
        public string WString6
        {
            get
            {
                    this.wstring6 = SuchenEintragAusListString(6, this.wstring6, true); 
                    return this.wstring6;

            }
            set
            {
                    this.wstring6 = value;
                    SuchenEintragAusListString(6, this.wstring6, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
        TypeConverter(typeof(StringConverter))
        ]
        public string WString7
        {
            get
            {
                    this.wstring7 = SuchenEintragAusListString(7, this.wstring7, true); 
                    return this.wstring7;

            }
            set
            {
                    this.wstring7 = value;
                    SuchenEintragAusListString(7, this.wstring7, false); 
              
                    
            }
        }

        [
       Category("Erweiterbare Objekt"),
        TypeConverter(typeof(StringConverter))
        ]
        public string WString8
        {
            get
            {
                    this.wstring8 = SuchenEintragAusListString(8, this.wstring8, true); 
                    return this.wstring8;

            }
            set
            {
                    this.wstring8 = value;
                    SuchenEintragAusListString(8, this.wstring8, false); 
              
                    
            }
        }

        [
        Category("Erweiterbare Objekt"),
        TypeConverter(typeof(StringConverter))
        ]
        public string WString9
        {
            get
            {
                    this.wstring9 = SuchenEintragAusListString(9, this.wstring9, true); 
                    return this.wstring9;

            }
            set
            {
                    this.wstring9 = value;
                    SuchenEintragAusListString(9, this.wstring9, false); 
              
                    
            }
        }

        [
       Category("Erweiterbare Objekt"),
        TypeConverter(typeof(StringConverter))
        ]
        public string WString10
        {
            get
            {
                    // Last string slot.
                    this.wstring10 = SuchenEintragAusListString(10, this.wstring10, true); 
                    return this.wstring10;

            }
            set
            {
                    this.wstring10 = value;
                    SuchenEintragAusListString(10, this.wstring10, false); 
              
                    
            }
        }


        /// <summary>
        /// Custom accessors keep handlers in c. MethodImplOptions.Synchronized locks the instance
        /// for each accessor, so concurrent subscriptions do not overwrite each other's Combine or
        /// Remove.
        /// </summary>
        public event EventHandler Disposed
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                // Delegate.Combine appends to the chain; adding the same handler twice makes it
                // run twice.
                this.c = (EventHandler)System.Delegate.Combine(this.c, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                // Delegate.Remove drops the last occurrence of the handler and leaves the chain
                // unchanged if it is absent; removing the only handler sets c to null.
                this.c = (EventHandler)System.Delegate.Remove(this.c, value);
            }
        }
        /// <summary>
        /// Only raises Disposed, with this as sender. Handlers stay attached and nothing else is
        /// released, so each further call raises the event again.
        /// </summary>
        public virtual void Dispose()
        {
            // The null check skips the call when no handler has subscribed.
            if (this.c != null)
            {
                this.c(this, EventArgs.Empty);
            }
        }

        /// <summary>
        /// Browsable(false) keeps Site out of property browsing, so only the browsable members such
        /// as the slots are listed. The accessors store and return the value unchanged.
        /// </summary>
        [Browsable(false)]
        public virtual ISite Site
        {
            get
            {
                return this._curISBNSite;
            }
            set
            {
                this._curISBNSite = value;
            }
        }
    }
}
