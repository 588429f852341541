Public Class HighLevelMappingSchema

    '    {946f7030-5e5b-44b5-a9e2-ccfb0e51e97e}
    Private Shared ReadOnly schemaGuid As Guid = New Guid("{946f7030-5e5b-44b5-a9e2-ccfb0e51e97e}")

    ''' <summary>
    ''' An existing registration is reused, so the schema is built only once per session. Stored
    ''' mappings are found by this GUID, so it must not change.
    ''' </summary>
    Public Shared Function GetSchema() As Autodesk.Revit.DB.ExtensibleStorage.Schema
        Dim schema = Autodesk.Revit.DB.ExtensibleStorage.Schema.Lookup(schemaGuid)
        If (schema IsNot Nothing) Then
            Return schema
        End If

        Dim builder = New Autodesk.Revit.DB.ExtensibleStorage.SchemaBuilder(schemaGuid)

        builder.SetSchemaName("gsa_highLevel_mapping")

        builder.AddArrayField("gsa_mappings_field", GetType(String))
        Return builder.Finish()
    End Function

End Class
