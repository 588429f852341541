Friend Class FamilyOption
    Implements Autodesk.Revit.DB.IFamilyLoadOptions
    ''' <summary>
    ''' When a family already in the document is reloaded, the load always continues and its
    ''' parameter values are overwritten.
    ''' </summary>
    Public Function OnFamilyFound(ByVal familyInUse As Boolean, ByRef overwriteParameterValues As Boolean) As Boolean Implements Autodesk.Revit.DB.IFamilyLoadOptions.OnFamilyFound
        overwriteParameterValues = True
        Return True
    End Function

    ''' <summary>
    ''' Shared families also always load. The source and overwrite flags keep their incoming values.
    ''' </summary>
    Public Function OnSharedFamilyFound(ByVal sharedFamily As Autodesk.Revit.DB.Family, ByVal familyInUse As Boolean, ByRef source As Autodesk.Revit.DB.FamilySource, ByRef overwriteParameterValues As Boolean) As Boolean Implements Autodesk.Revit.DB.IFamilyLoadOptions.OnSharedFamilyFound
        Return True
    End Function
End Class
