' Treats two Articles as equal when they map to one local file path and list identical version
' numbers in identical order.
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library

Friend Class ClEqual
    Implements IEqualityComparer(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Article)


    Public Overloads Function Equals(ByVal x As Article, ByVal y As Article) As Boolean Implements IEqualityComparer(Of Article).Equals
        'Check whether the objects are the same object. 
        If x Is y Then
            Return True
        ElseIf x Is Nothing OrElse y Is Nothing Then
            Return False
        Else
            ' SequenceEqual is order-sensitive: versions 1,2 and 2,1 do not match.
            Return x.Epdmfile.GetLocalPath(x.EpdmParentFolder.ID) = y.Epdmfile.GetLocalPath(y.EpdmParentFolder.ID) AndAlso
                   x.Version.Select(Function(v) v.Version.VersionNo).SequenceEqual(y.Version.Select(Function(v) v.Version.VersionNo))
        End If

    End Function

    ''' <summary>
    ''' With no Return, this yields 0, so matching rests entirely on Equals.
    ''' </summary>
    Public Overloads Function GetHashCode(ByVal product As Article) As Integer Implements IEqualityComparer(Of Article).GetHashCode

    End Function
End Class
