' Declares plain data types nested in the form: integer pairs, a set of four flags, two- and
' three-dimensional double coordinates and a sixteen-field double matrix prepared for XML
' serialization, with no methods of their own.
Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Position, Richtung and Teilung have the same two-integer layout but are distinct types, so
    ''' one cannot be assigned to another without copying V and H.
    ''' </summary>
    Public Structure Position
        Dim V As Integer
        Dim H As Integer
    End Structure

    ''' <summary>
    ''' Declaring a Fix without initialising it leaves all four flags False.
    ''' </summary>
    Public Structure Fix
        Dim L As Boolean
        Dim R As Boolean
        Dim O As Boolean
        Dim U As Boolean
    End Structure

    Public Structure Richtung
        Dim V As Integer
        Dim H As Integer
    End Structure

    ''' <summary>
    ''' As structures, Punkt values are copied on assignment, and uninitialised coordinates are 0.0.
    ''' </summary>
    Public Structure Punkt
        Dim x As Double
        Dim y As Double
    End Structure

    Public Structure Punkt3D
        Dim x As Double
        Dim y As Double
        Dim z As Double
    End Structure

    ''' <summary>
    ''' XmlSerializer writes each field as an XML attribute with the same name as the field, for
    ''' example m23. As a class, an unassigned variable of this type is Nothing rather than a zero
    ''' matrix.
    ''' </summary>
    Public Class NOI_GEO_MATRIX_4X4
        <System.Xml.Serialization.XmlAttributeAttribute("m11")> Public m11 As Double
        <System.Xml.Serialization.XmlAttributeAttribute("m12")> Public m12 As Double
        <System.Xml.Serialization.XmlAttributeAttribute("m13")> Public m13 As Double
        <System.Xml.Serialization.XmlAttributeAttribute("m14")> Public m14 As Double
        <System.Xml.Serialization.XmlAttributeAttribute("m21")> Public m21 As Double
        <System.Xml.Serialization.XmlAttributeAttribute("m22")> Public m22 As Double
        <System.Xml.Serialization.XmlAttributeAttribute("m23")> Public m23 As Double
        <System.Xml.Serialization.XmlAttributeAttribute("m24")> Public m24 As Double
        <System.Xml.Serialization.XmlAttributeAttribute("m31")> Public m31 As Double
        <System.Xml.Serialization.XmlAttributeAttribute("m32")> Public m32 As Double
        <System.Xml.Serialization.XmlAttributeAttribute("m33")> Public m33 As Double
        <System.Xml.Serialization.XmlAttributeAttribute("m34")> Public m34 As Double
        <System.Xml.Serialization.XmlAttributeAttribute("m41")> Public m41 As Double
        <System.Xml.Serialization.XmlAttributeAttribute("m42")> Public m42 As Double
        <System.Xml.Serialization.XmlAttributeAttribute("m43")> Public m43 As Double
        <System.Xml.Serialization.XmlAttributeAttribute("m44")> Public m44 As Double
    End Class
    Public Structure Teilung
        Dim V As Integer
        Dim H As Integer
    End Structure

End Class
