' Stand-in for AxWIA, the ActiveX host of WIA's DeviceManager, which tells the program of the
' camera's events. Here the stand-in camera (Wia.vb) raises them when it takes a picture.
Imports System.Collections.Generic

Namespace AxWIA

    Public Class _IDeviceManagerEvents_OnEventEvent
        Public eventID As String
        Public deviceID As String
        Public itemID As String

        Public Sub New(ByVal eventID As String, ByVal deviceID As String, ByVal itemID As String)
            Me.eventID = eventID
            Me.deviceID = deviceID
            Me.itemID = itemID
        End Sub
    End Class

    Public Class AxDeviceManager
        Inherits System.Windows.Forms.Control

        ' Each registration: the manager, the event and the device ("*" for any).
        Private Shared ReadOnly registrations As New List(Of Tuple(Of AxDeviceManager, String, String))

        Public Event OnEvent(ByVal sender As Object, ByVal e As _IDeviceManagerEvents_OnEventEvent)

        Public Sub RegisterEvent(ByVal EventID As String, ByVal DeviceID As String)
            registrations.Add(Tuple.Create(Me, EventID, DeviceID))
        End Sub

        Friend Shared Sub Raise(ByVal eventID As String, ByVal deviceID As String, ByVal itemID As String)
            For Each r In registrations.ToArray()
                If r.Item2 = eventID AndAlso (r.Item3 = "*" OrElse r.Item3 = deviceID) Then
                    r.Item1.Fire(New _IDeviceManagerEvents_OnEventEvent(eventID, deviceID, itemID))
                End If
            Next
        End Sub

        Private Sub Fire(ByVal e As _IDeviceManagerEvents_OnEventEvent)
            RaiseEvent OnEvent(Me, e)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            registrations.RemoveAll(Function(r) r.Item1 Is Me)
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
