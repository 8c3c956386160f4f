' Holds the stock plugin's settings, an enabled flag and three colours for zero, negative and
' reorder-level quantities, for editing in a property grid and for storing as XML. Each colour
' keeps its default in a private field, and the paired ShouldSerialize and Reset methods compare
' against it or restore it. SerializeToXML and DeserializeFromXML round-trip the whole object
' through XmlSerializer, with an empty string standing for all defaults.
Imports System.ComponentModel
Imports System.Text
Imports System.Xml.Serialization
Imports System.IO

Public Class clsPluginSettings_IBS_Stock
    Inherits J2.myPropertyGridPropertiesClass

    <DefaultValue(True)>
    Public Property Enabled As Boolean = True

    ''' <summary>
    ''' This one field feeds the property initialiser, ShouldSerializeQtyZeroColour and
    ''' ResetQtyZeroColour, so changing the default here changes all three together.
    ''' </summary>
    Private K_QtyZeroColour_Default As Color = Color.Coral
    <System.ComponentModel.Description("The Colour to be used when the Physical Quantity is zero. Make Transparent to disable this feature.")>
    <XmlElement(GetType(J2.XmlColor))>
    Public Property QtyZeroColour As Color = K_QtyZeroColour_Default
    ''' <summary>
    ''' XmlSerializer and the property grid both look for this name pattern; returning False when
    ''' the colour equals its default leaves it out of the XML, so a later default change reaches
    ''' stored settings.
    ''' </summary>
    Public Function ShouldSerializeQtyZeroColour() As Boolean
        Return Not Me.QtyZeroColour.Equals(K_QtyZeroColour_Default)
    End Function
    Public Sub ResetQtyZeroColour()
        Me.QtyZeroColour = K_QtyZeroColour_Default
    End Sub

    Private K_QtyLessThanZeroColour_Default As Color = Color.OrangeRed
    <System.ComponentModel.Description("The Colour to be used when the Physical Quantity is less than zero. Make Transparent to disable this feature.")>
    <XmlElement(GetType(J2.XmlColor))>
    Public Property QtyLessThanZeroColour As Color = K_QtyLessThanZeroColour_Default
    Public Function ShouldSerializeQtyLessThanZeroColour() As Boolean
        Return Not Me.QtyLessThanZeroColour.Equals(K_QtyLessThanZeroColour_Default)
    End Function
    Public Sub ResetQtyLessThanZeroColour()
        Me.QtyLessThanZeroColour = K_QtyLessThanZeroColour_Default
    End Sub

    Private K_QtyReachedMinReorderLevelColour_Default As Color = Color.PaleGreen
    <System.ComponentModel.Description("The Colour to be used when the Physical Quantity has reached the minimum reorder level. Make Transparent to disable this feature.")>
    <XmlElement(GetType(J2.XmlColor))>
    Public Property QtyReachedMinReorderLevelColour As Color = K_QtyReachedMinReorderLevelColour_Default
    Public Function ShouldSerializeQtyReachedMinReorderLevelColour() As Boolean
        Return Not Me.QtyReachedMinReorderLevelColour.Equals(K_QtyReachedMinReorderLevelColour_Default)
    End Function
    Public Sub ResetQtyReachedMinReorderLevelColour()
        Me.QtyReachedMinReorderLevelColour = K_QtyReachedMinReorderLevelColour_Default
    End Sub
    ''' <summary>
    ''' An empty string gives a zero-length stream and so a fresh instance with every default,
    ''' rather than a deserialization error.
    ''' </summary>
    Public Shared Function DeserializeFromXML(XMLString As String) As clsPluginSettings_IBS_Stock

        Dim R As clsPluginSettings_IBS_Stock
        Dim xs As XmlSerializer = New XmlSerializer(GetType(clsPluginSettings_IBS_Stock))

        Using ms As MemoryStream = New MemoryStream()
            ' ASCII encoding yields one byte per character, so the byte count matches
            ' XMLString.Length.
            ms.Write(Encoding.ASCII.GetBytes(XMLString), 0, XMLString.Length)
            ms.Seek(0, SeekOrigin.Begin)
            If ms.Length > 0 Then
                R = CType(xs.Deserialize(ms), clsPluginSettings_IBS_Stock)
            Else
                R = New clsPluginSettings_IBS_Stock
            End If
            ms.Close()
        End Using

        Return R

    End Function
    Public Function SerializeToXML() As String

        Dim R As String = ""

        ' If serialization throws, R stays empty, and DeserializeFromXML turns that empty string
        ' back into default settings.
        Try

            Dim xs As XmlSerializer = New XmlSerializer(Me.GetType())

            Using ms As MemoryStream = New MemoryStream()
                xs.Serialize(ms, Me)
                ms.Seek(0, SeekOrigin.Begin)
                R = New StreamReader(ms, Encoding.UTF8).ReadToEnd
                ms.Close()
            End Using

        Catch ex As Exception
            Stop
        End Try

        Return R

    End Function

End Class
