''' <summary>
''' Tests that the settings class round-trips through XML and works with a property grid. Saved
''' builds an object with three values changed, then serializes it. The first test checks that only
''' changed values are written. The second checks that they are read back and that defaults fill the
''' rest, including for empty input. The third test goes through TypeDescriptor, as a property grid
''' does, to check reset, non-default marking and a description.
''' </summary>
Public Class SettingsTests

    ''' <summary>
    ''' Half-transparent red, which ColorConverter writes as "128, 255, 0, 0".
    ''' </summary>
    Private Shared ReadOnly Custom As Color = Color.FromArgb(128, 255, 0, 0)

    Private Shared Function Saved() As String
        Return New clsPluginSettings_IBS_Stock With {
            .Enabled = False,
            .QtyLessThanZeroColour = Custom,
            .QtyReachedMinReorderLevelColour = Color.Transparent}.SerializeToXML()
    End Function

    <Fact>
    Public Sub SerializeToXML_WritesChangedValuesOnly()
        Dim X As String = Saved()
        Assert.Contains("<Enabled>false</Enabled>", X)
        Assert.Contains("<QtyLessThanZeroColour>128, 255, 0, 0</QtyLessThanZeroColour>", X)
        Assert.Contains("<QtyReachedMinReorderLevelColour>Transparent</QtyReachedMinReorderLevelColour>", X)
        ' QtyZeroColour keeps its default, so no element is written for it.
        Assert.DoesNotContain("QtyZeroColour", X)
    End Sub

    <Fact>
    Public Sub DeserializeFromXML_ReadsSavedValuesAndDefaults()
        Dim S = clsPluginSettings_IBS_Stock.DeserializeFromXML(Saved())
        Assert.False(S.Enabled)
        Assert.Equal(Custom, S.QtyLessThanZeroColour)
        Assert.Equal(Color.Transparent, S.QtyReachedMinReorderLevelColour)
        ' This value was never saved, so it comes back as its default.
        Assert.Equal(Color.Coral, S.QtyZeroColour)

        ' Empty text, as the host passes when no file exists, gives all defaults.
        Dim D = clsPluginSettings_IBS_Stock.DeserializeFromXML("")
        Assert.True(D.Enabled)
        Assert.Equal(Color.Coral, D.QtyZeroColour)
        Assert.Equal(Color.OrangeRed, D.QtyLessThanZeroColour)
        Assert.Equal(Color.PaleGreen, D.QtyReachedMinReorderLevelColour)
    End Sub

    <Fact>
    Public Sub PropertyGrid_ResetsAndMarksNonDefaultValues()
        Dim S As New clsPluginSettings_IBS_Stock
        Dim P = TypeDescriptor.GetProperties(S)

        P("QtyZeroColour").SetValue(S, Color.Blue)
        Assert.True(P("QtyZeroColour").ShouldSerializeValue(S))
        P("QtyZeroColour").ResetValue(S)
        Assert.Equal(Color.Coral, S.QtyZeroColour)
        Assert.False(P("QtyZeroColour").ShouldSerializeValue(S))
        Assert.Contains("minimum reorder level", P("QtyReachedMinReorderLevelColour").Description)

        S.Enabled = False
        P("Enabled").ResetValue(S)
        Assert.True(S.Enabled)
    End Sub

End Class
