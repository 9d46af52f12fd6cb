' Stand-in for Microsoft.WindowsMobile.Status, the phone's system state notifications. There is
' no phone radio here: GPRS coverage is whether a network is available, roaming is False, and
' Changed follows the changes of network availability.
Imports System.Net.NetworkInformation

Namespace Microsoft.WindowsMobile.Status

    Public Enum SystemProperty
        PhoneGprsCoverage
        PhoneRoaming
    End Enum

    Public Class ChangeEventArgs
        Inherits EventArgs
        Public ReadOnly NewValue As Object
        Public Sub New(ByVal newValue As Object)
            Me.NewValue = newValue
        End Sub
    End Class

    Public Delegate Sub ChangeEventHandler(ByVal sender As Object, ByVal args As ChangeEventArgs)

    Public Class SystemState
        Public Event Changed As ChangeEventHandler

        ''' <summary>Roaming never changes here, so only GPRS coverage raises Changed.</summary>
        Public Sub New(ByVal [property] As SystemProperty)
            If [property] = SystemProperty.PhoneGprsCoverage Then
                AddHandler NetworkChange.NetworkAvailabilityChanged, AddressOf AvailabilityChanged
            End If
        End Sub

        Private Sub AvailabilityChanged(ByVal sender As Object, ByVal e As NetworkAvailabilityEventArgs)
            RaiseEvent Changed(Me, New ChangeEventArgs(e.IsAvailable))
        End Sub

        Public Shared ReadOnly Property PhoneGprsCoverage() As Boolean
            Get
                Return NetworkInterface.GetIsNetworkAvailable()
            End Get
        End Property

        Public Shared ReadOnly Property PhoneRoaming() As Boolean
            Get
                Return False
            End Get
        End Property
    End Class

End Namespace
