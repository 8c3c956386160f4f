' Stands in for the maker's J2 library, which can't be had.
''' <summary>
''' What XmlSerializer writes and reads in place of a Color property marked
''' &lt;XmlElement(GetType(XmlColor))&gt;: the colour as text that ColorConverter reads back.
''' </summary>
Public Class XmlColor
    Private mColor As Color

    <XmlText>
    Public Property Value As String
        Get
            Return New ColorConverter().ConvertToInvariantString(mColor)
        End Get
        Set(value As String)
            mColor = CType(New ColorConverter().ConvertFromInvariantString(value), Color)
        End Set
    End Property

    Public Shared Widening Operator CType(c As Color) As XmlColor
        Return New XmlColor With {.mColor = c}
    End Operator

    Public Shared Widening Operator CType(x As XmlColor) As Color
        Return x.mColor
    End Operator
End Class
