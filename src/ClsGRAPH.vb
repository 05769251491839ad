''' <summary>
''' Declares an empty class; it has no fields, methods or other members.
''' </summary>
Class ClsGRAPH

End Class
