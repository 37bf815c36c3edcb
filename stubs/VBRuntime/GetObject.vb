''' <summary>
''' Stands in for the VB runtime's GetObject, whose form without a path (attach to the running instance)
''' always fails on this runtime. Without a path it returns CreateObject(Class): every instance of the host
''' stand-in shares one state, as the single running host would. With a path it goes to the runtime's own.
''' Linked into the parts that call GetObject(, Class).
''' </summary>
Module GetObjectStandIn
    Public Function GetObject(Optional PathName As String = Nothing, Optional [Class] As String = Nothing) As Object
        If PathName Is Nothing Then Return CreateObject([Class])
        Return Interaction.GetObject(PathName, [Class])
    End Function
End Module
