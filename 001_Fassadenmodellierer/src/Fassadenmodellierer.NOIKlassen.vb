' Defines the XML document tree that XmlSerializer maps to and from objects. Macros own slides,
' slides own typed drawing objects with 2D or packed 3D geometry, and macro placements point to a
' macro through a reference, carry free attributes and can own further placements. Each type only
' holds public fields: XmlAttributeAttribute fields become attributes, XmlTextAttribute fields
' become element text, and other fields become child elements named after the field, written in
' declaration order after any base-type members. Fields created with New always produce their
' element, while fields left Nothing are omitted, so such an element appears only if the caller
' assigned it.
Imports System.Xml.Serialization
Imports System.Drawing.Color
Imports System.Math
Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form


#Region "Classes"

    '________________________________________________________________________

    '------------------------------------------------------------------------
    'Macros

    Partial Public Class NOI_BASIS_MACRO
        Inherits NOI_BASIS_OBJECT
        ''' <summary>
        ''' All three parts are created with New, so a freshly built macro serializes a style, a
        ''' slide container and a bounding box even when nothing was set. The slide container's
        ''' array stays Nothing until assigned, so it is written as an empty element.
        ''' </summary>
        Public NOI_BASIS_MACRO_STYLE As New NOI_BASIS_MACRO_STYLE
        Public NOI_BASIS_OWNED_MACRO_SLIDES As New NOI_BASIS_OWNED_MACRO_SLIDES
        Public NOI_GEO_BOUNDING_BOX_3D As New NOI_GEO_BOUNDING_BOX_3D
    End Class

    ''' <summary>
    ''' Nothing here keeps NOI_MIN at or below NOI_MAX on any axis; both start at 0,0,0 and are
    ''' written exactly as the caller leaves them.
    ''' </summary>
    Public Class NOI_GEO_BOUNDING_BOX_3D

        ''' <summary>
        ''' The element name comes from the field name, not the type, so renaming this field changes
        ''' the XML even though NOI_MIN and NOI_MAX have identical shapes.
        ''' </summary>
        Public NOI_MIN As New NOI_MIN

        Public NOI_MAX As New NOI_MAX

    End Class
    ''' <summary>
    ''' Double attributes are value types, so x, y and z are always written; an unset corner appears
    ''' as x="0" y="0" z="0" rather than being omitted.
    ''' </summary>
    Public Class NOI_MIN

        <XmlAttributeAttribute("x")> _
        Public x As Double

        <XmlAttributeAttribute("y")> _
        Public y As Double

        <XmlAttributeAttribute("z")> _
        Public z As Double

    End Class
    Public Class NOI_MAX

        <XmlAttributeAttribute("x")> _
        Public x As Double

        <XmlAttributeAttribute("y")> _
        Public y As Double

        <XmlAttributeAttribute("z")> _
        Public z As Double

    End Class
    'MacroPlacement
    Public Class NOI_BASIS_MACROPLACEMENT
        Inherits NOI_BASIS_OBJECT_WITHOUT_COMMONSTYLE
        ''' <summary>
        ''' The free attributes of the placement live under
        ''' NOI_FREEATTRIBUTES_STYLE/NOI_FREEATTRIBUTES_SET, and both levels are pre-created, so the
        ''' set element is always present.
        ''' </summary>
        Public NOI_FREEATTRIBUTES_STYLE As New NOI_FREEATTRIBUTES_STYLE

        ''' <summary>
        ''' Each NOI_BASIS_OWNED_OBJECTS element holds NOI_BASIS_MACROPLACEMENT children, and each
        ''' of those has its own NOI_BASIS_OWNED_OBJECTS. Placements can therefore nest to any
        ''' depth, and code walking them has to recurse until it reaches a placement whose array is
        ''' Nothing.
        ''' </summary>
        <XmlElementAttribute("NOI_BASIS_OWNED_OBJECTS")> _
        Public NOI_BASIS_OWNED_OBJECTS As New NOI_BASIS_OWNED_OBJECTS

        ''' <summary>
        ''' The reference wrapper is always written, but its NOI_UUID and NOI_NAMED_UUID start as
        ''' Nothing, so an unassigned reference serializes as an empty NOI_REFERENCE element.
        ''' </summary>
        Public NOI_REFERENCE As New NOI_REFERENCE

        ''' <summary>
        ''' The matrix inside this style is not pre-created, so the style element appears with only
        ''' its name and flags until a NOI_GEO_MATRIX_4X4 is assigned.
        ''' </summary>
        Public NOI_BASIS_MACROPLACEMENT_STYLE As New NOI_BASIS_MACROPLACEMENT_STYLE

    End Class
    'UUID
    Public Class NOI_UUID

        ''' <summary>
        ''' drawingId is a reference type and is omitted when Nothing, while elementId is an Integer
        ''' and is always written, defaulting to 0.
        ''' </summary>
        <XmlAttributeAttribute("drawingId")> _
        Public drawingId As String

        <XmlAttributeAttribute("elementId")> _
        Public elementId As Integer

    End Class

    ''' <summary>
    ''' Has the same attribute layout as NOI_UUID but is a separate type, so the two cannot be
    ''' assigned to each other's fields.
    ''' </summary>
    Public Class NOI_SEGMENT_UUID

        <XmlAttributeAttribute("drawingId")> _
        Public drawingId As String

        <XmlAttributeAttribute("elementId")> _
        Public elementId As Integer

    End Class

    'NamedUUID
    Public Class NOI_NAMED_UUID

        <XmlAttributeAttribute("name")> _
        Public name As String

    End Class

    ''' <summary>
    ''' Colour channels are plain Integers stored as given, and nothing here limits them to 0 to
    ''' 255. The Boolean flags are always written as true or false, so leaving them unset yields
    ''' explicit false values.
    ''' </summary>
    Public Class NOI_COMMON_STYLE

        <XmlAttributeAttribute("alpha")> _
        Public alpha As Integer

        <XmlAttributeAttribute("r")> _
        Public r As Integer

        <XmlAttributeAttribute("g")> _
        Public g As Integer

        <XmlAttributeAttribute("b")> _
        Public b As Integer

        <XmlAttributeAttribute("layerId")> _
        Public layerId As Integer

        <XmlAttributeAttribute("strokeId")> _
        Public strokeId As Integer

        <XmlAttributeAttribute("penId")> _
        Public penId As Integer

        <XmlAttributeAttribute("colorByLayer")> _
        Public colorByLayer As Boolean

        <XmlAttributeAttribute("strokeByLayer")> _
        Public strokeByLayer As Boolean

        <XmlAttributeAttribute("penByLayer")> _
        Public penByLayer As Boolean

        <XmlAttributeAttribute("byLayerAllowed")> _
        Public byLayerAllowed As Boolean

        <XmlAttributeAttribute("useConstructionLineMode")> _
        Public useConstructionLineMode As Boolean

        ''' <summary>
        ''' drawOrder and zoomWindowFlag are raw integers with no range enforced in this class.
        ''' </summary>
        <XmlAttributeAttribute("drawOrder")> _
        Public drawOrder As Integer

        <XmlAttributeAttribute("zoomWindowFlag")> _
        Public zoomWindowFlag As Integer

    End Class

    'MacroStyle
    Public Class NOI_BASIS_MACRO_STYLE

        ''' <summary>
        ''' unitFactor and positionNR are Integers and always written; name is omitted from the XML
        ''' when left Nothing.
        ''' </summary>
        <XmlAttributeAttribute("unitFactor")> _
        Public unitFactor As Integer

        <XmlAttributeAttribute("name")> _
        Public name As String

        <XmlAttributeAttribute("positionNR")> _
        Public positionNR As Integer

        <XmlAttributeAttribute("isScaleDependent")> _
        Public isScaleDependent As Boolean

        ''' <summary>
        ''' The insert point is pre-created, so it is written as 0,0,0 unless the caller sets it.
        ''' </summary>
        Public NOI_INSERT_POINT As New NOI_INSERT_POINT

    End Class
    Public Class NOI_INSERT_POINT

        <XmlAttributeAttribute("x")> _
        Public x As Double

        <XmlAttributeAttribute("y")> _
        Public y As Double

        <XmlAttributeAttribute("z")> _
        Public z As Double

    End Class
    'OwnedMacroSlides
    Public Class NOI_BASIS_OWNED_MACRO_SLIDES

        ''' <summary>
        ''' Slides are written as repeated NOI_BASIS_MACROSLIDE siblings directly inside
        ''' NOI_BASIS_OWNED_MACRO_SLIDES. A Nothing array writes no slides, and reading a document
        ''' fills the array in document order.
        ''' </summary>
        <XmlElementAttribute("NOI_BASIS_MACROSLIDE")> _
        Public NOI_BASIS_MACROSLIDE() As NOI_BASIS_MACROSLIDE

    End Class
    'MacroSlide
    Public Class NOI_BASIS_MACROSLIDE
        Inherits NOI_BASIS_OBJECT

        ''' <summary>
        ''' Both children are pre-created, so every slide carries a style and an object container
        ''' even when the caller adds no geometry.
        ''' </summary>
        Public NOI_BASIS_MACROSLIDE_STYLE As New NOI_BASIS_MACROSLIDE_STYLE

        Public NOI_OBJECTS As New NOI_OBJECTS

    End Class
    'MacroSlideStyle
    Public Class NOI_BASIS_MACROSLIDE_STYLE

        ''' <summary>
        ''' Each of the seven style parts is created with New, so all seven child elements appear,
        ''' with zero coordinates, false switches and a 0 to 0 scale range unless set.
        ''' </summary>
        Public NOI_REFERENCE_POINT As New NOI_REFERENCE_POINT

        Public NOI_OFFSET_OF_REFERENCE_POINT_1 As New NOI_OFFSET_OF_REFERENCE_POINT_1

        Public NOI_OFFSET_OF_REFERENCE_POINT_2 As New NOI_OFFSET_OF_REFERENCE_POINT_2

        Public NOI_RESIZE_SETTING_MEANING As New NOI_RESIZE_SETTING_MEANING

        Public NOI_LAYER_SETTING As New NOI_LAYER_SETTING

        Public NOI_GEO_SETTING As New NOI_GEO_SETTING

        Public NOI_SCALE_RANGE As New NOI_SCALE_RANGE

    End Class
    ''' <summary>
    ''' These three values are strings and are omitted individually when Nothing; no set of allowed
    ''' values is checked here.
    ''' </summary>
    Public Class NOI_RESIZE_SETTING_MEANING

        <XmlAttributeAttribute("vx")> _
        Public vx As String

        <XmlAttributeAttribute("vy")> _
        Public vy As String

        <XmlAttributeAttribute("vz")> _
        Public vz As String

    End Class
    Public Class NOI_LAYER_SETTING

        <XmlAttributeAttribute("aSwitchedOn")> _
        Public aSwitchedOn As Boolean

        <XmlAttributeAttribute("bSwitchedOn")> _
        Public bSwitchedOn As Boolean

        <XmlAttributeAttribute("cSwitchedOn")> _
        Public cSwitchedOn As Boolean

    End Class
    Public Class NOI_GEO_SETTING

        <XmlAttributeAttribute("geo2dSwitchedOn")> _
        Public geo2dSwitchedOn As Boolean

        <XmlAttributeAttribute("geo3dSwitchedOn")> _
        Public geo3dSwitchedOn As Boolean

    End Class
    ''' <summary>
    ''' min and max are written as given, and nothing keeps min at or below max.
    ''' </summary>
    Public Class NOI_SCALE_RANGE

        <XmlAttributeAttribute("min")> _
        Public min As Double

        <XmlAttributeAttribute("max")> _
        Public max As Double

    End Class
    Public Class NOI_REFERENCE_POINT

        <XmlAttributeAttribute("x")> _
        Public x As Double

        <XmlAttributeAttribute("y")> _
        Public y As Double

        <XmlAttributeAttribute("z")> _
        Public z As Double

    End Class
    Public Class NOI_OFFSET_OF_REFERENCE_POINT_1

        <XmlAttributeAttribute("x")> _
        Public x As Double

        <XmlAttributeAttribute("y")> _
        Public y As Double

        <XmlAttributeAttribute("z")> _
        Public z As Double

    End Class
    Public Class NOI_OFFSET_OF_REFERENCE_POINT_2

        <XmlAttributeAttribute("x")> _
        Public x As Double

        <XmlAttributeAttribute("y")> _
        Public y As Double

        <XmlAttributeAttribute("z")> _
        Public z As Double

    End Class
    'Objects
    Public Class NOI_OBJECTS

        ''' <summary>
        ''' Each object kind has its own array, so on writing all polyhedra come first, then
        ''' volumes, lines and so on in this field order. A document that interleaves kinds is read
        ''' correctly, but it is regrouped by kind when written back.
        ''' </summary>
        <XmlElementAttribute("NOI_BASIS_POLYHEDRON3D")> _
        Public NOI_BASIS_POLYHEDRON3D() As NOI_BASIS_POLYHEDRON3D

        <XmlElementAttribute("NOI_BASIS_VOLUME3D")> _
        Public NOI_BASIS_VOLUME3D() As NOI_BASIS_VOLUME3D

        <XmlElementAttribute("NOI_BASIS_LINE2D")> _
        Public NOI_BASIS_LINE2D() As NOI_BASIS_LINE2D

        <XmlElementAttribute("NOI_BASIS_LINE3D")> _
        Public NOI_BASIS_LINE3D() As NOI_BASIS_LINE3D

        <XmlElementAttribute("NOI_BASIS_FACE3D")> _
        Public NOI_BASIS_FACE3D() As NOI_BASIS_FACE3D

        <XmlElementAttribute("NOI_BASIS_ARC2D")> _
        Public NOI_BASIS_ARC2D() As NOI_BASIS_ARC2D

        <XmlElementAttribute("NOI_BASIS_POLYLINE2D")> _
        Public NOI_BASIS_POLYLINE2D() As NOI_BASIS_POLYLINE2D
    End Class
    'Basis2dLINE2D
    Public Class NOI_BASIS_POLYLINE2D
        Inherits NOI_BASIS_OBJECT

        ''' <summary>
        ''' The geometry wrapper exists from construction, but all of its members start as Nothing,
        ''' so an untouched polyline serializes an empty NOI_GEOMETRY element.
        ''' </summary>
        Public NOI_GEOMETRY As New NOI_GEOMETRY
    End Class
    Public Class NOI_BASIS_ARC2D
        Inherits NOI_BASIS_OBJECT

        Public NOI_GEOMETRY As New NOI_GEOMETRY
    End Class
    Public Class NOI_BASIS_POLYHEDRON3D
        Inherits NOI_BASIS_OBJECT

        ''' <summary>
        ''' The owned representation chain is pre-created down to NOI_GEO_PACKED_POLYHEDRON3D. With
        ''' orientation and dimension left Nothing and its three lists unassigned, an untouched
        ''' object writes an empty packed-polyhedron element here.
        ''' </summary>
        Public NOI_OWNED_3DREPRESENTATIONS As New NOI_OWNED_3DREPRESENTATIONS

        Public NOI_GEOMETRY As New NOI_GEOMETRY

    End Class

    Public Class NOI_BASIS_FACE3D
        Inherits NOI_BASIS_OBJECT

        Public NOI_OWNED_3DREPRESENTATIONS As New NOI_OWNED_3DREPRESENTATIONS

        Public NOI_GEOMETRY As New NOI_GEOMETRY
    End Class

    Public Class NOI_BASIS_LINE2D
        Inherits NOI_BASIS_OBJECT

        Public NOI_GEOMETRY As New NOI_GEOMETRY
    End Class

    Public Class NOI_BASIS_LINE3D
        Inherits NOI_BASIS_OBJECT

        Public NOI_OWNED_3DREPRESENTATIONS As New NOI_OWNED_3DREPRESENTATIONS

        Public NOI_GEOMETRY As New NOI_GEOMETRY

    End Class

    Public Class NOI_BASIS_VOLUME3D
        Inherits NOI_BASIS_OBJECT

        Public NOI_OWNED_3DREPRESENTATIONS As New NOI_OWNED_3DREPRESENTATIONS

        Public NOI_GEOMETRY As New NOI_GEOMETRY

    End Class

    Public Class NOI_GEO_3DREPRESENTATION

        Public NOI_GEO_PACKED_POLYHEDRON3D As New NOI_GEO_PACKED_POLYHEDRON3D

    End Class
    Public Class NOI_OWNED_3DREPRESENTATIONS

        Public NOI_GEO_3DREPRESENTATION As New NOI_GEO_3DREPRESENTATION

    End Class
    ''' <summary>
    ''' The three lists below are not created with New, so any of them left Nothing is omitted from
    ''' the output.
    ''' </summary>
    Public Class NOI_GEO_PACKED_POLYHEDRON3D

        <XmlAttributeAttribute("orientation")> _
        Public orientation As String

        <XmlAttributeAttribute("dimension")> _
        Public dimension As String

        Public NOI_GEO_POINT_LIST_3D As NOI_GEO_POINT_LIST_3D

        Public NOI_GEO_EDGE_LIST As NOI_GEO_EDGE_LIST

        Public NOI_GEO_FACE_LIST As NOI_GEO_FACE_LIST

    End Class
    Public Class NOI_GEO_POINT_LIST_3D

        ''' <summary>
        ''' count is stored separately from the point text and is written exactly as assigned. It is
        ''' neither computed from nor checked against pointlist, so the caller keeps the two in
        ''' step.
        ''' </summary>
        <XmlAttributeAttribute("count")> _
        Public count As Integer

        Public NOI_POINTS As New NOI_POINTS

    End Class
    Public Class NOI_POINTS

        ''' <summary>
        ''' The whole list is carried as element text in one string; no parsing or splitting is done
        ''' in this class.
        ''' </summary>
        <XmlTextAttribute()> _
        Public pointlist As String

    End Class
    Public Class NOI_GEO_EDGE_LIST

        <XmlAttributeAttribute("count")> _
        Public count As Integer

        Public NOI_EDGES As New NOI_EDGES

    End Class
    Public Class NOI_EDGES

        <XmlTextAttribute()> _
        Public edgelist As String

    End Class
    Public Class NOI_GEO_FACE_LIST

        ''' <summary>
        ''' count and countOfEdges are independent integers that are not derived from facelist, so
        ''' changing the face text without updating them leaves the attributes inconsistent.
        ''' </summary>
        <XmlAttributeAttribute("count")> _
        Public count As Integer

        <XmlAttributeAttribute("countOfEdges")> _
        Public countOfEdges As Integer

        Public NOI_FACES As New NOI_FACES

    End Class
    Public Class NOI_FACES

        <XmlTextAttribute()> _
        Public facelist As String

    End Class
    ''' <summary>
    ''' Each of the four geometry kinds is omitted when Nothing, so only the kinds the caller
    ''' assigned are written. Nothing here stops several from being set at once.
    ''' </summary>
    Public Class NOI_GEOMETRY

        <XmlElementAttribute("NOI_GEO_PACKED_POLYHEDRON3D")> _
        Public NOI_GEO_PACKED_POLYHEDRON3D As NOI_GEO_PACKED_POLYHEDRON3D

        <XmlElementAttribute("NOI_GEO_LINE2D")> _
        Public NOI_GEO_LINE2D As NOI_GEO_LINE2D

        <XmlElementAttribute("NOI_GEO_ARC2D")> _
        Public NOI_GEO_ARC2D As NOI_GEO_ARC2D

        <XmlElementAttribute("NOI_GEO_POLYLINE2D")> _
        Public NOI_GEO_POLYLINE2D As NOI_GEO_POLYLINE2D

    End Class

    Public Class NOI_GEO_POLYLINE2D

        Public NOI_GEO_POINT_LIST_2D As New NOI_GEO_POINT_LIST_2D

    End Class
    Public Class NOI_GEO_POINT_LIST_2D

        ''' <summary>
        ''' The array starts with one point at 0,0, so a polyline whose point list is never replaced
        ''' still serializes a single NOI_GEO_POINT x="0" y="0".
        ''' </summary>
        <XmlElementAttribute("NOI_GEO_POINT")> _
        Public NOI_GEO_POINT() As NOI_GEO_POINT = {New NOI_GEO_POINT}

    End Class

    Public Class NOI_GEO_POINT

        <XmlAttributeAttribute("x")> _
        Public x As Double

        <XmlAttributeAttribute("y")> _
        Public y As Double

    End Class

    Public Class NOI_GEO_ARC2D

        <XmlAttributeAttribute("startAngle")> _
        Public startAngle As Double

        <XmlAttributeAttribute("deltaAngle")> _
        Public deltaAngle As Double

        <XmlAttributeAttribute("rotationAngle")> _
        Public rotationAngle As Double

        <XmlAttributeAttribute("major")> _
        Public major As Double

        <XmlAttributeAttribute("minor")> _
        Public minor As Double

        ''' <summary>
        ''' The arc's angles and axes are always written, but the centre is omitted when NOI_CENTER
        ''' is left Nothing.
        ''' </summary>
        <XmlElementAttribute("NOI_CENTER")> _
        Public NOI_CENTER As NOI_CENTER

    End Class
    Public Class NOI_CENTER

        <XmlAttributeAttribute("x")> _
        Public x As Double

        <XmlAttributeAttribute("y")> _
        Public y As Double

    End Class
    Public Class NOI_GEO_LINE2D

        ''' <summary>
        ''' Start and end points are not pre-created, so a line written without them has no endpoint
        ''' elements.
        ''' </summary>
        <XmlElementAttribute("NOI_START_POINT")> _
        Public NOI_START_POINT As NOI_START_POINT

        <XmlElementAttribute("NOI_END_POINT")> _
        Public NOI_END_POINT As NOI_END_POINT

    End Class
    Public Class NOI_START_POINT

        <XmlAttributeAttribute("x")> _
        Public x As Double

        <XmlAttributeAttribute("y")> _
        Public y As Double

    End Class
    Public Class NOI_END_POINT

        <XmlAttributeAttribute("x")> _
        Public x As Double

        <XmlAttributeAttribute("y")> _
        Public y As Double

    End Class
    'FreeAttributesStyle
    Public Class NOI_FREEATTRIBUTES_STYLE

        ''' <summary>
        ''' The set is pre-created, but all seven of its attribute arrays start as Nothing and write
        ''' nothing until assigned.
        ''' </summary>
        Public NOI_FREEATTRIBUTES_SET As New NOI_FREEATTRIBUTES_SET
    End Class
    'FreeAttributesSet
    Public Class NOI_FREEATTRIBUTES_SET

        ''' <summary>
        ''' Attributes of different value types are kept in separate arrays and written grouped in
        ''' this field order. The nr value identifies each entry, and nothing here prevents two
        ''' entries, even of different types, from sharing an nr.
        ''' </summary>
        <XmlElementAttribute("NOI_ATTRIBUTE_STRING_TYPE")> _
        Public NOI_ATTRIBUTE_STRING_TYPE() As NOI_ATTRIBUTE_STRING_TYPE

        <XmlElementAttribute("NOI_ATTRIBUTE_DOUBLE_TYPE")> _
        Public NOI_ATTRIBUTE_DOUBLE_TYPE() As NOI_ATTRIBUTE_DOUBLE_TYPE

        <XmlElementAttribute("NOI_ATTRIBUTE_DOUBLE_VEC_TYPE")> _
        Public NOI_ATTRIBUTE_DOUBLE_VEC_TYPE() As NOI_ATTRIBUTE_DOUBLE_VEC_TYPE

        <XmlElementAttribute("NOI_ATTRIBUTE_DATE_TYPE")> _
        Public NOI_ATTRIBUTE_DATE_TYPE() As NOI_ATTRIBUTE_DATE_TYPE

        <XmlElementAttribute("NOI_ATTRIBUTE_INTEGER_TYPE")> _
        Public NOI_ATTRIBUTE_INTEGER_TYPE() As NOI_ATTRIBUTE_INTEGER_TYPE

        <XmlElementAttribute("NOI_ATTRIBUTE_INT_VEC_TYPE")> _
        Public NOI_ATTRIBUTE_INT_VEC_TYPE() As NOI_ATTRIBUTE_INT_VEC_TYPE

        <XmlElementAttribute("NOI_ATTRIBUTE_STRING_VEC_TYPE")> _
        Public NOI_ATTRIBUTE_STRING_VEC_TYPE() As NOI_ATTRIBUTE_STRING_VEC_TYPE

    End Class

    'Attributes
    Public Class NOI_ATTRIBUTE_STRING_TYPE

        <XmlAttributeAttribute("nr")> _
        Public nr As Integer

        <XmlAttributeAttribute("value")> _
        Public value As String

    End Class

    Public Class NOI_ATTRIBUTE_DOUBLE_TYPE

        <XmlAttributeAttribute("nr")> _
        Public nr As Integer

        <XmlAttributeAttribute("value")> _
        Public value As Double

    End Class
    Public Class NOI_ATTRIBUTE_DOUBLE_VEC_TYPE

        <XmlAttributeAttribute("nr")> _
        Public nr As Integer

        ''' <summary>
        ''' The list is not pre-created. A vector attribute without a list writes only its nr, and a
        ''' list whose array is Nothing writes an empty NOI_DOUBLE_LIST element.
        ''' </summary>
        Public NOI_DOUBLE_LIST As NOI_DOUBLE_LIST

    End Class
    Public Class NOI_DOUBLE_LIST

        <XmlElementAttribute("NOI_DOUBLE")> _
        Public NOI_DOUBLE() As NOI_DOUBLE

    End Class
    Public Class NOI_DOUBLE

        <XmlAttributeAttribute("value")> _
        Public value As Double

    End Class

    Public Class NOI_ATTRIBUTE_DATE_TYPE

        <XmlAttributeAttribute("nr")> _
        Public nr As Integer

        ''' <summary>
        ''' The date value is held as raw text, and no date format is parsed or enforced here.
        ''' </summary>
        <XmlAttributeAttribute("value")> _
        Public value As String

    End Class

    Public Class NOI_ATTRIBUTE_INTEGER_TYPE

        <XmlAttributeAttribute("nr")> _
        Public nr As Integer

        <XmlAttributeAttribute("value")> _
        Public value As Integer

    End Class
    Public Class NOI_ATTRIBUTE_INT_VEC_TYPE

        <XmlAttributeAttribute("nr")> _
        Public nr As Integer

        Public NOI_INT_LIST As NOI_INT_LIST

    End Class
    Public Class NOI_INT_LIST

        <XmlElementAttribute("NOI_INT")> _
        Public NOI_INT() As NOI_INT

    End Class
    Public Class NOI_INT

        <XmlAttributeAttribute("value")> _
        Public value As Integer

    End Class
    Public Class NOI_ATTRIBUTE_STRING_VEC_TYPE

        <XmlAttributeAttribute("nr")> _
        Public nr As Integer

        Public NOI_STRING_LIST As NOI_STRING_LIST

    End Class
    Public Class NOI_STRING_LIST

        <XmlElementAttribute("NOI_STRING")> _
        Public NOI_STRING() As NOI_STRING

    End Class
    Public Class NOI_STRING

        <XmlAttributeAttribute("value")> _
        Public value As String

    End Class
    'OwnedObjects
    Public Class NOI_BASIS_OWNED_OBJECTS

        <XmlElementAttribute("NOI_BASIS_MACROPLACEMENT")> _
        Public NOI_BASIS_MACROPLACEMENT() As NOI_BASIS_MACROPLACEMENT

    End Class
    Public Class NOI_REFERENCE

        ''' <summary>
        ''' Either identifier may be assigned, or both, or neither; each one left Nothing is simply
        ''' omitted from NOI_REFERENCE.
        ''' </summary>
        Public NOI_UUID As NOI_UUID

        Public NOI_NAMED_UUID As NOI_NAMED_UUID

    End Class
    'MacroPlacementStyle
    Public Class NOI_BASIS_MACROPLACEMENT_STYLE

        <XmlAttributeAttribute("name")> _
        Public name As String

        ''' <summary>
        ''' distortionState and hasParentModificationBehaviour are always written, as false when
        ''' unset.
        ''' </summary>
        <XmlAttributeAttribute("distortionState")> _
        Public distortionState As Boolean

        <XmlAttributeAttribute("hasParentModificationBehaviour")> _
        Public hasParentModificationBehaviour As Boolean

        Public NOI_GEO_MATRIX_4X4 As NOI_GEO_MATRIX_4X4

    End Class
#End Region

    '#########################################################
End Class
