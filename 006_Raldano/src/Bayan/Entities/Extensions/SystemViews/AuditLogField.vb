' Builds audit-log field descriptors for a table by pairing localized descriptions, looked up by
' field name in two cultures, with display and payroll attributes read from the entity XML
' records. GetTableLogFields creates one descriptor for each field element found under the
' matching Table element. The insert and delete variants return a fixed list of field names, and
' only for "Employees". Each method first narrows the XML to that table's elements and passes them
' into the constructor, which reads each field's attributes from them.
Imports System.Xml.Linq
Imports System.Runtime.CompilerServices

Imports Raldano.Bayan.Resources

Namespace Bayan.Entities.Extensions.SystemViews

    Public Class AuditLogField

        Public Property TableName As String

        Public Property FieldName As String

        Public Property FieldDescription As String

        Public Property FieldDescriptionAlternate As String

        Public Property DisplayTableName As String

        Public Property DisplayFieldName As String

        Public Property AffectPayrollCalculation As Boolean

        ''' <summary>
        ''' TableName is stored as given and is not looked up. FieldsXElementList must hold the
        ''' table's field elements, because the three attribute reads search only that sequence.
        ''' </summary>
        Public Sub New(TableName As String,
                       FieldName As String,
                       DefaultLanguageCultureCode As String,
                       AlternateLanguageCultureCode As String,
                       FieldsXElementList As IEnumerable(Of XElement))

            Dim ResourceType As ResourceType = Resources.ResourceType.AuditLogField
            Dim XMLType As XmlType = Resources.XmlType.Entities

            Me.TableName = TableName
            Me.FieldName = FieldName
            ' The same key, the raw field name, is resolved once per culture, so both descriptions
            ' exist only if the resource set holds the name for each culture.
            Me.FieldDescription = Resources.ResourceManager.GetResourceValue(ResourceType, Me.FieldName, DefaultLanguageCultureCode)
            Me.FieldDescriptionAlternate = Resources.ResourceManager.GetResourceValue(ResourceType, Me.FieldName, AlternateLanguageCultureCode)
            ' Each attribute read passes the attribute wanted, then FieldName and this field's
            ' name as the match. The same matching pattern is repeated on the next two lines.
            Me.DisplayTableName = Resources.ResourceManager.GetXMLAttribute(XMLType, FieldsXElementList, "DisplayTableName", "FieldName", Me.FieldName)
            Me.DisplayFieldName = Resources.ResourceManager.GetXMLAttribute(XMLType, FieldsXElementList, "DisplayFieldName", "FieldName", Me.FieldName)
            ' Whatever GetXMLAttribute returns is converted to Boolean on assignment, so the
            ' stored attribute text must be convertible.
            Me.AffectPayrollCalculation = Resources.ResourceManager.GetXMLAttribute(XMLType, FieldsXElementList, "AffectPayrollCalculation", "FieldName", Me.FieldName)

        End Sub

        ''' <summary>
        ''' Returns descriptors in document order of the matched elements. If no Table element
        ''' carries this TableName, the list is empty.
        ''' </summary>
        Public Shared Function GetTableLogFields(TableName As String,
                                                 DefaultLanguageCultureCode As String,
                                                 AlternateLanguageCultureCode As String) As List(Of AuditLogField)

            Dim Fields As IEnumerable(Of XElement) = Resources.ResourceManager.GetXMLRecords(XmlType.Entities)

            ' Ancestors runs from the parent up to the root, so index Count - 2 is the ancestor
            ' just below the outermost one. For root > Table > Field, the ancestors are [Table,
            ' root]: Count is 2, item 0 is Table, and the Field matches. Deeper elements under
            ' that Table also match. Count > 1 keeps the index at zero or above. The lambda yields
            ' 1 or 0, and that value is read as True or False. The query is deferred, so it runs
            ' again each time it is enumerated.
            Dim TableFields As IEnumerable(Of XElement) = Fields.Descendants.Where(Function(x) If(x.Ancestors.Count > 1 AndAlso x.Ancestors.ToList.Item(x.Ancestors.Count - 2).Name.LocalName = "Table" AndAlso x.Ancestors.ToList.Item(x.Ancestors.Count - 2).Attribute("TableName") = TableName, 1, 0))

            Dim LogFields As List(Of AuditLogField) = New List(Of AuditLogField)

            For Each TableField In TableFields
                ' Every matched element must carry a FieldName attribute, since .Value is read
                ' directly. The whole filtered set is passed along for the attribute lookups.
                Dim LogField As AuditLogField = New AuditLogField(TableName, TableField.Attribute("FieldName").Value, DefaultLanguageCultureCode, AlternateLanguageCultureCode, TableFields)
                LogFields.Add(LogField)
            Next

            Return LogFields

        End Function

        ''' <summary>
        ''' The table's XML elements are still gathered here, but only to supply display attributes.
        ''' Which fields appear is fixed by the Select Case below, not by the XML.
        ''' </summary>
        Public Shared Function GetTableInsertLogFields(TableName As String,
                                                       DefaultLanguageCultureCode As String,
                                                       AlternateLanguageCultureCode As String) As List(Of AuditLogField)

            Dim Fields As IEnumerable(Of XElement) = Resources.ResourceManager.GetXMLRecords(XmlType.Entities)

            Dim TableFields As IEnumerable(Of XElement) = Fields.Descendants.Where(Function(x) If(x.Ancestors.Count > 1 AndAlso x.Ancestors.ToList.Item(x.Ancestors.Count - 2).Name.LocalName = "Table" AndAlso x.Ancestors.ToList.Item(x.Ancestors.Count - 2).Attribute("TableName") = TableName, 1, 0))

            Dim LogFields As List(Of AuditLogField) = New List(Of AuditLogField)

            ' Only the exact name "Employees" produces fields. Any other table returns an empty
            ' list.
            Select Case TableName
                Case "Employees"
                    LogFields.Add(New AuditLogField(TableName, "ClusterCode", DefaultLanguageCultureCode, AlternateLanguageCultureCode, TableFields))
                    LogFields.Add(New AuditLogField(TableName, "PropertyCode", DefaultLanguageCultureCode, AlternateLanguageCultureCode, TableFields))
                    LogFields.Add(New AuditLogField(TableName, "EmployeeNumber", DefaultLanguageCultureCode, AlternateLanguageCultureCode, TableFields))
                    LogFields.Add(New AuditLogField(TableName, "EmployeeTypeCode", DefaultLanguageCultureCode, AlternateLanguageCultureCode, TableFields))
                    LogFields.Add(New AuditLogField(TableName, "StartDate", DefaultLanguageCultureCode, AlternateLanguageCultureCode, TableFields))
                    LogFields.Add(New AuditLogField(TableName, "StartBasicSalary", DefaultLanguageCultureCode, AlternateLanguageCultureCode, TableFields))
                    LogFields.Add(New AuditLogField(TableName, "UnitID", DefaultLanguageCultureCode, AlternateLanguageCultureCode, TableFields))
                    LogFields.Add(New AuditLogField(TableName, "OccupationCode", DefaultLanguageCultureCode, AlternateLanguageCultureCode, TableFields))
                    LogFields.Add(New AuditLogField(TableName, "GradeCode", DefaultLanguageCultureCode, AlternateLanguageCultureCode, TableFields))
            End Select

            Return LogFields

        End Function

        ''' <summary>
        ''' Returns the same nine Employees fields, in the same order, as GetTableInsertLogFields.
        ''' Any other table name yields an empty list.
        ''' </summary>
        Public Shared Function GetTableDeleteLogFields(TableName As String,
                                                       DefaultLanguageCultureCode As String,
                                                       AlternateLanguageCultureCode As String) As List(Of AuditLogField)

            Dim Fields As IEnumerable(Of XElement) = Resources.ResourceManager.GetXMLRecords(XmlType.Entities)

            Dim TableFields As IEnumerable(Of XElement) = Fields.Descendants.Where(Function(x) If(x.Ancestors.Count > 1 AndAlso x.Ancestors.ToList.Item(x.Ancestors.Count - 2).Name.LocalName = "Table" AndAlso x.Ancestors.ToList.Item(x.Ancestors.Count - 2).Attribute("TableName") = TableName, 1, 0))

            Dim LogFields As List(Of AuditLogField) = New List(Of AuditLogField)

            Select Case TableName
                Case "Employees"
                    LogFields.Add(New AuditLogField(TableName, "ClusterCode", DefaultLanguageCultureCode, AlternateLanguageCultureCode, TableFields))
                    LogFields.Add(New AuditLogField(TableName, "PropertyCode", DefaultLanguageCultureCode, AlternateLanguageCultureCode, TableFields))
                    LogFields.Add(New AuditLogField(TableName, "EmployeeNumber", DefaultLanguageCultureCode, AlternateLanguageCultureCode, TableFields))
                    LogFields.Add(New AuditLogField(TableName, "EmployeeTypeCode", DefaultLanguageCultureCode, AlternateLanguageCultureCode, TableFields))
                    LogFields.Add(New AuditLogField(TableName, "StartDate", DefaultLanguageCultureCode, AlternateLanguageCultureCode, TableFields))
                    LogFields.Add(New AuditLogField(TableName, "StartBasicSalary", DefaultLanguageCultureCode, AlternateLanguageCultureCode, TableFields))
                    LogFields.Add(New AuditLogField(TableName, "UnitID", DefaultLanguageCultureCode, AlternateLanguageCultureCode, TableFields))
                    LogFields.Add(New AuditLogField(TableName, "OccupationCode", DefaultLanguageCultureCode, AlternateLanguageCultureCode, TableFields))
                    LogFields.Add(New AuditLogField(TableName, "GradeCode", DefaultLanguageCultureCode, AlternateLanguageCultureCode, TableFields))
            End Select

            Return LogFields

        End Function

    End Class

End Namespace
