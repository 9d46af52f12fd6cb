''' <summary>
''' Holds the lowest and highest zoom levels as shared constants.
''' </summary>
Module Constants

    Public Const MIN_ZOOM As Integer = 0
    Public Const MAX_ZOOM As Integer = 19

End Module
