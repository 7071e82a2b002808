' Stand-in for the enumerations and the ElementStyle of the commercial DotNetBar library
' (DevComponents.DotNetBar), with only the values that src/ and the W10MPCL stand-in name.
' These describe looks, which the stand-in stores but does not draw.
Imports System.ComponentModel

Namespace DevComponents.DotNetBar

    Public Enum eButtonColor
        OrangeWithBackground
        BlueOrb
    End Enum

    Public Enum eDotNetBarStyle
        Office2010
        Windows7
    End Enum

    Public Enum eCornerType
        Square
    End Enum

    ' Awesome is the default set, used where src/ gives a symbol and no set.
    Public Enum eSymbolSet
        Awesome
        Material
    End Enum

    ' Center is the default alignment of a ButtonX.
    Public Enum eButtonTextAlignment
        Center
        Left
    End Enum

    Public Enum eSuperTabStyle
        Office2010BackstageBlue
    End Enum

    Public Enum eToastPosition
        MiddleCenter
    End Enum

    ' A named set of looks; only TextColor is used in drawing (the text colour of a tree node).
    Public Class ElementStyle
        Inherits Component

        Public Property Name As String = ""
        Public Property [Class] As String = ""
        Public Property CornerType As eCornerType
        Public Property TextColor As Color = Color.Empty
    End Class

End Namespace
