''' <summary>
''' Coefficients per equipment combination (power supply, wire material, wire diameter, welding
''' method, wire extension), as the registration and the generator read them:
''' feed [m/min] = a·x² + b·x + c with x = current [A] × 5 / 85, and
''' voltage [V] = d·feed² + e·feed + f.
''' The fitted tables of the power supplies are not part of this tree; these are plain straight
''' lines of the usual order (1.2 mm CO2 at 300 A: 12 m/min, 34 V) so that the calculations run.
''' </summary>
Public Module FacilitiesInformationDataParameter

    Public ReadOnly Factor As Dictionary(Of FacilitiesInformationDataKey, (Single, Single, Single, Single, Single, Single)) = BuildFactor()

    Private Function BuildFactor() As Dictionary(Of FacilitiesInformationDataKey, (Single, Single, Single, Single, Single, Single))
        Dim table As New Dictionary(Of FacilitiesInformationDataKey, (Single, Single, Single, Single, Single, Single))
        ' feed slope per diameter, voltage offset per method (CO2, MAG, PMAG)
        Dim feedSlope() As Single = {0.68F, 0.5F, 0.38F}
        Dim voltOffset() As Single = {19.6F, 17.6F, 18.6F}
        For Each supply In FacilitiesInformationDataList.PowerSupply
            For Each material In FacilitiesInformationDataList.WireMaterial
                For d As Integer = 0 To FacilitiesInformationDataList.WireDiameter.Count - 1
                    For m As Integer = 0 To FacilitiesInformationDataList.WeldingMethod.Count - 1
                        For Each extension In FacilitiesInformationDataList.WireExtension
                            ' a longer extension needs a little more voltage
                            Dim f As Single = voltOffset(m) + (extension - 15) * 0.1F
                            table(New FacilitiesInformationDataKey(supply, material, FacilitiesInformationDataList.WireDiameter(d),
                                                                   FacilitiesInformationDataList.WeldingMethod(m), extension)) =
                                (0F, feedSlope(d), 0F, 0F, 1.2F * 0.68F / feedSlope(d), f)
                        Next
                    Next
                Next
            Next
        Next
        Return table
    End Function

End Module
