Imports System.Xml.XPath
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.Items

Namespace DesignElements

    ''' <summary>
    ''' This class encapsulates the common behavior for all design elements,
    ''' and is designed to serve as a base class for all design elements.
    ''' </summary>
    Public MustInherit Class DesignElement
        Inherits DocData.Element

#Region " Properties "

        ''' <summary>
        ''' The cell padding.
        ''' </summary>
        Public Property Padding As Properties.Common.PaddingProperties

        ''' <summary>
        ''' The cell border.
        ''' </summary>
        Public Property Border As Properties.Common.BorderProperties

#End Region

#Region " Constructors "

        ''' <summary>
        ''' The default constructor.
        ''' </summary>
        Protected Sub New()
            ' Each design element gets its own padding and border objects here, so subclass
            ' constructors can set their values without a null check.
            Padding = New Properties.Common.PaddingProperties
            Border = New Properties.Common.BorderProperties
            ElementType = ElementTypeEnumeration.DesignElement
        End Sub

#End Region

#Region " Shared Methods "

        ''' <summary>
        ''' This method would normalize configuration options among the design items.
        ''' Currently, it does nothing, instead returning False.
        ''' </summary>
        Public Overrides Function EditItem(ByVal item As Item) As Boolean
            ' Every item is reported as not edited, so a caller relying on this base version never
            ' sees a change.
            Return False
        End Function

#Region " Cloning Methods "

        Public Overloads Function Clone(ByVal clonedDesignElement As DocData.Element) As DesignElement
            ' DirectCast throws InvalidCastException if CloneBase returns an element that is not a
            ' DesignElement.
            clonedDesignElement = DirectCast(CloneBase(clonedDesignElement), DesignElement)

            Return DirectCast(clonedDesignElement, DesignElement)
        End Function

#End Region

#End Region

    End Class

End Namespace
