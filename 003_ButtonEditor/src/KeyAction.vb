''' <summary>
''' Pairs a hot key character with an optional button; the one-argument constructor leaves btn as
''' Nothing. Equality compares only HotKey, so two actions on the same key are equal whatever their
''' buttons.
''' </summary>
Public Class KeyAction
    Public HotKey As Char
    Public btn As Button

    Public Sub New(ByVal hotkey As Char)
        Me.HotKey = hotkey
    End Sub

    Public Sub New(ByVal hotKey As Char, ByVal btn As Button)
        Me.HotKey = hotKey
        Me.btn = btn
    End Sub

    Public Overloads Overrides Function Equals(ByVal otherObject As Object) As Boolean
        If Not otherObject.GetType().Equals(GetType(KeyAction)) Then
            Return False
        ElseIf CType(otherObject, KeyAction).HotKey = Me.HotKey Then
            Return True
        Else
            Return False
        End If
    End Function

End Class
