''' <summary>
''' The model facets that GetFieldFacet reads from a member of an entity type. Only MaxLength is
''' used.
''' </summary>
Public Enum Factes
    MaxLength
End Enum
