' Treats two BOM objects as equal when they map to the same local file path and have equal
' Configuration values.
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library

Friend Class ClEqualBOM
    Implements IEqualityComparer(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.BOM)


    Public Overloads Function Equals(ByVal x As BOM, ByVal y As BOM) As Boolean Implements IEqualityComparer(Of BOM).Equals
        'Check whether the objects are the same object. 
        If x Is y Then
            Return True
        ElseIf x Is Nothing OrElse y Is Nothing Then
            Return False
        Else
            ' AndAlso skips the Configuration check when paths differ.
            Return x.Epdmfile.GetLocalPath(x.EpdmParentFolder.ID) = y.Epdmfile.GetLocalPath(y.EpdmParentFolder.ID) AndAlso
                   x.Configuration = y.Configuration
        End If

    End Function

    ''' <summary>
    ''' Returns 0 for every BOM, as the body sets no value.
    ''' </summary>
    Public Overloads Function GetHashCode(ByVal product As BOM) As Integer Implements IEqualityComparer(Of BOM).GetHashCode

    End Function
End Class
