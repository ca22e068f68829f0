/*
 * Declares the imports of NemNOI_Wrapper.dll: session start and end, XML output, bar and prefab
 * element construction, source-data exchange, box solids, and queries for the current colours,
 * pens, strokes, patterns, hatches and fonts. The construction calls take coordinates or small
 * integers but no object handle. The bar definition or element being built is therefore held
 * inside the DLL between calls, and its Create, Add and Save calls run in sequence for one object
 * at a time. The enums and UUID constants are managed values that callers pass as ints and
 * strings.
 */
using System;
using System.Runtime.InteropServices;
using System.Text;

namespace Dormebex.Interfaces
{
    public class NemNOI_Wrapper
    {
        /// <summary>
        /// Passed as the objUUID string of CreatePrefabConstructiveElement; the text is never
        /// parsed here.
        /// </summary>
        public const string objUUID_Frilo_Fundament = "A8748E1A-C018-479c-B2D2-9C5E2445AAB5";
        public const string objUUID_Nem_Modelierer = "367F0454-4A0F-45dd-9A41-3D0892C9F5ED";

        /// <summary>
        /// Cast to int for the typeOfPrefab argument of CreatePrefabConstructiveElement. The values
        /// 0 to 7 are what crosses the boundary, so renumbering members changes what is sent.
        /// </summary>
        public enum TypeOfPrefab
        {
            PREFAB_EXACTTYPE_FREE = 0,
            PREFAB_EXACTTYPE_COLUMN = 1,
            PREFAB_EXACTTYPE_BEAM = 2,
            PREFAB_EXACTTYPE_FOUNDATION = 3,
            PREFAB_EXACTTYPE_STAIR = 4,
            PREFAB_EXACTTYPE_CORBEL = 5,
            PREFAB_EXACTTYPE_WALL = 6,
            PREFAB_EXACTTYPE_SLAB = 7
        };

        /// <summary>
        /// Cast to int for typeOfSourceData. The values are explicit and skip 3, jumping from 2 to
        /// 4 for PREFAB_SOURCE_LASTFREE.
        /// </summary>
        public enum TypeOfSourceData
        {
            PREFAB_SOURCE_FREE = 0,
            PREFAB_SOURCE_FRILO_FOUNDATION = 1,
            PREFAB_SOURCE_REINFORCEMENT_PLACEMENT = 2,
            PREFAB_SOURCE_LASTFREE = 4
        };

        private const string NemNOI_Wrapper_DLL = "NemNOI_Wrapper.dll";

        /// <summary>
        /// Unlike the other imports here, this one is Cdecl. The bool argument is marshalled as a
        /// four-byte Win32 BOOL by default.
        /// </summary>
        [DllImport(NemNOI_Wrapper_DLL, CharSet = CharSet.Auto, CallingConvention = CallingConvention.Cdecl)]
        public static extern int StartNOI(bool onlySaveToXML);

        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern int EndNOI();
             
        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern int MDIDrawAll();

        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern int CreateNemNOIView();

        /// <summary>
        /// No CharSet is given, so the four strings are marshalled as ANSI.
        /// </summary>
        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern int WriteToXML(string Name, string v1, string v2, string v3);

        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern int SetDeltaKoordinate(double dx, double dy, double dz);

        /// <summary>
        /// Marshalling follows position and type, not parameter names such as lenght, so the eight
        /// values must stay in this order.
        /// </summary>
        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern int CreateBarsDefinitionNormal(double diaBending, double diameter, double lenght, int typeOfBar,
            double lenghtOfHookAtStart, double angleOfHookAtStart, double lenghtOfHookAtEnd, double angleOfHookAtEnd);

        /// <summary>
        /// Takes a count nr and three x/y/z triples named vec, dir and rot. It names no bar
        /// definition, so it acts on the one the DLL currently holds.
        /// </summary>
        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern int CreateBarsLinearPlacement(int nr, double x_vec, double y_vec, double z_vec, double x_dir, double y_dir, double z_dir, double x_rot, double y_rot, double z_rot);

        /// <summary>
        /// There is no index argument, so point order is the order of the calls.
        /// </summary>
        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern int AddBarsGeoPoint(double x, double y, double z, double hlb);
        
        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern int SaveBarsDefinitionNormal();

        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern int CreatePrefabConstructiveElement(int typeOfPrefab, int typeOfSourceData, string objUUID);

        /// <summary>
        /// Points are added in call order with no index; AddPCEGeoEdge then refers to them by the
        /// integers inda and inde.
        /// </summary>
        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern int AddPCEGeoPoint(double x, double y, double z);

        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern int AddPCEGeoEdge(int inda, int inde);

        /// <summary>
        /// No face handle is passed, so one face at a time is assembled from edges given by indk
        /// and then closed with SavePCEGeoFace.
        /// </summary>
        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern int CreatePCEGeoFace();

        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern int AddPCEGeoEdgeToFace(int indk);

        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern int SavePCEGeoFace();

        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern int SavePrefabConstructiveElement();

        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern int SaveLinksToPrefabConstructiveElement();

        /// <summary>
        /// Each Add...2SourceData call takes one value and no position, so values queue in call
        /// order; the Get... calls read them back by index i.
        /// </summary>
        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern int AddIntValue2SourceData(int intValue);

        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern int AddDoubleValue2SourceData(double doubleValue);

        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern int AddStringValue2SourceData(string stringValue);

        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern int GetIntValueFromSourceData(int i);

        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern double GetDoubleValueFromSourceData(int i);

        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern int GetMaxLenghtOfStringValues();

        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern int GetCountOfStringValues();
        
        /// <summary>
        /// No length comes with retValue, so the StringBuilder must already hold enough capacity
        /// for the string the DLL writes.
        /// </summary>
        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern void GetStringValueFromSourceData(int i, StringBuilder retValue);


        /// <summary>
        /// The ...ToI variants take a leading integer i. UnionPolyhedron and
        /// SavePrefabConstructiveElementToI take integers of the same kind, which links these calls
        /// by number rather than by handle.
        /// </summary>
        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern int CreateBoxToI(int i, double x, double y, double z, double dx, double dy, double dz);


        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern int CreateBox(double x, double y, double z, double dx, double dy, double dz);


        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern int UnionPolyhedron(int i1 , int i2 , int ergebniss);

        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern int SavePrefabConstructiveElementToI(int i);

        /// <summary>
        /// Takes three points, x1 to z3, plus a dx, dy, dz triple like the box calls.
        /// </summary>
        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern int CreateTriangleBaseBoxToI(int i, double x1, double y1, double z1, double x2, double y2, double z2, double x3, double y3, double z3, double dx, double dy, double dz);


        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern int CreateTriangleBaseBox(double x1, double y1, double z1, double x2, double y2, double z2, double x3, double y3, double z3, double dx, double dy, double dz);

        /// <summary>
        /// The bool return is marshalled from a four-byte Win32 BOOL, the default.
        /// </summary>
        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern bool IsModifiedObject();

        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern void CleanDormerioResourcesInit();

        /// <summary>
        /// Each Count call pairs with an indexed getter below that takes an Int32 index.
        /// </summary>
        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern Int32 getDormerioCurrentColorsCount();

        /// <summary>
        /// rgb is passed as a pointer to its first element with no length, so the caller allocates
        /// an array as long as the native code writes.
        /// </summary>
        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern Int32 getDormerioCurrentColor(Int32 index, [MarshalAs(UnmanagedType.LPArray)] Int16[] rgb);

        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern Int32 getDormerioCurrentPensCount();

        /// <summary>
        /// id, thickness and color are outputs written through ref.
        /// </summary>
        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern Int32 getDormerioCurrentPen(Int32 index, ref Int32 id, ref Double thickness, ref Int32 color);

        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern Int32 getDormerioCurrentStrokeCount();

        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern Int32 getDormerioCurrentStrokeID(Int32 strokeindex);

        /// <summary>
        /// Pairs are counted per stroke. getDormerioCurrentStrokePairs then takes both the stroke
        /// index and a pair index and returns pendown and penup through ref.
        /// </summary>
        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern Int32 getDormerioCurrentStrokePairsCount(Int32 index);

        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern Int32 getDormerioCurrentStrokePairs(Int32 strokeindex, Int32 pairindex, ref Double pendown, ref Double penup);

        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern Int32 getDormerioCurrentPatternsCount();

        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern Int32 getDormerioCurrentPatternID(Int32 patternindex);

        /// <summary>
        /// Takes a device context, a type and index, a rectangle as left, top, width and height,
        /// and a colour as separate R, G and B ints, and returns a raw IntPtr.
        /// </summary>
        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern System.IntPtr GetBitmapFor_Pattern_Hatch(System.IntPtr hdc, Int32 type, Int32 index, Int32 left, Int32 top, Int32 width, Int32 height, Int32 R, Int32 G, Int32 B);

        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern Int32 getDormerioCurrentHatchCount();

        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern Int32 getDormerioCurrentHatchID(Int32 index);

        /// <summary>
        /// Fonts come in three groups, and each group has its own count and ID getter indexed
        /// within that group.
        /// </summary>
        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern Int32 getDormerioCurrentNemFontCount();

        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern Int32 getDormerioCurrentPredefinedFontCount();

        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern Int32 getDormerioCurrentSystemFontCount();

        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern Int32 getDormerioCurrentNemFontId(Int32 index);

        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern Int32 getDormerioCurrentPredefinedFontID(Int32 index);

        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern Int32 getDormerioCurrentSystemFontID(Int32 index);

        /// <summary>
        /// Takes an id rather than an index like the getters above. name receives the text with no
        /// length passed, so it needs enough capacity.
        /// </summary>
        [DllImport(NemNOI_Wrapper_DLL, CallingConvention = CallingConvention.StdCall)]
        public static extern Int32 getDormerioCurrentFontName(int id, StringBuilder name);
    }
}
