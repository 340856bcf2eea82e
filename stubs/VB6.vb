' Stand-in for the one member of the VB6 compatibility library (Microsoft.VisualBasic.Compatibility)
' that the kiosk calls, which is not to be had here: Format of a time with VB6's codes
' (h hour 0-23, n minutes, s seconds).
Namespace Microsoft.VisualBasic.Compatibility.VB6
    Public Module Support
        Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "") As String
            Return CDate(Expression).ToString(Style.Replace("h", "H").Replace("n", "m"), CultureInfo.InvariantCulture)
        End Function
    End Module
End Namespace
