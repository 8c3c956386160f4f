' Stands in for the maker's J2 library, which can't be had.
''' <summary>
''' The base class of settings objects shown in a property grid.
''' </summary>
Public Class myPropertyGridPropertiesClass
End Class
