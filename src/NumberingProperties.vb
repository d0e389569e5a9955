' Holds numbering settings: system, style, direction, font and colour. It saves and loads them
' under a Numbering name through XmlUtilities and copies itself. There is no constructor, so
' MyFont stays Nothing until it is assigned.
Imports ZallaLor.VocabularyWF5.Enumerations
Imports System.Xml
Imports System.Xml.XPath
Imports System.ComponentModel
Imports System.Drawing

Public Class NumberingProperties
    Implements ICloneable

#Region "Properties"
    ''' <summary>
    ''' Defaults are the Document numbering system, the Period style and ByColumn direction.
    ''' </summary>
    Private _numberingSystem As NumberingSystemEnumeration = NumberingSystemEnumeration.Document
    <Browsable(True)> _
    Public Property NumberingSystem() As NumberingSystemEnumeration
        Get
            Return _numberingSystem
        End Get
        Set(ByVal value As NumberingSystemEnumeration)
            _numberingSystem = value
        End Set
    End Property

    Private _numberingStyle As Enumerations.NumberingStyle = Enumerations.NumberingStyle.Period
    <Browsable(True)> _
    Public Property NumberingStyle() As Enumerations.NumberingStyle
        Get
            Return _numberingStyle
        End Get
        Set(ByVal value As Enumerations.NumberingStyle)
            _numberingStyle = value
        End Set
    End Property

    Private _direction As NumberingDirectionEnumeration = NumberingDirectionEnumeration.ByColumn
    <Browsable(True)> _
    Public Property Direction() As NumberingDirectionEnumeration
        Get
            Return _direction
        End Get
        Set(ByVal value As NumberingDirectionEnumeration)
            _direction = value
        End Set
    End Property

    Private _myFont As Font
    <Browsable(True)> _
    Public Property MyFont() As Font
        Get
            Return _myFont
        End Get
        Set(ByVal value As Font)
            _myFont = value
        End Set
    End Property

    Private _myColor As Color = Color.Black
    <Browsable(True)> _
    Public Property MyColor() As Color
        Get
            Return _myColor
        End Get
        Set(ByVal value As Color)
            _myColor = value
        End Set
    End Property
#End Region

#Region "XML Methods"
    Public Function WriteProperties(ByVal writer As XmlTextWriter) As XmlTextWriter

        ' The writer returned by XmlUtilities.WriteProperties is not kept. The writer passed in is
        ' what gets returned, including Nothing.
        If writer IsNot Nothing Then XmlUtilities.WriteProperties(writer, Me, "Numbering")

        Return writer

    End Function

    Public Function ReadProperties(ByVal myIterator As XPathNodeIterator) As Boolean

        XmlUtilities.ReadProperties(myIterator, Me, "Numbering")
        Return True  'if we get here, return true

    End Function
#End Region

#Region "Cloning Methods"
    Public Function Clone() As Object Implements ICloneable.Clone

        ' This is a shallow copy: the enum and colour values are copied, but both copies refer to
        ' the same Font object.
        Return MemberwiseClone()

    End Function
#End Region
End Class
