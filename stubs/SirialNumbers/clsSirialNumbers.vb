' Stand-in for the USB licence key (a device): no key is ever present, so the program stays in trial.
Namespace SirialNumbers
    Public Class clsSirialNumbers
        ' 1 means a key of the group is present; this stand-in always answers no key (0).
        Public Function Sirial_Numbers(ByVal aGroup As String, ByRef aSerialNumber As String, ByVal aVendor As String) As Integer
            Return 0
        End Function
    End Class
End Namespace
