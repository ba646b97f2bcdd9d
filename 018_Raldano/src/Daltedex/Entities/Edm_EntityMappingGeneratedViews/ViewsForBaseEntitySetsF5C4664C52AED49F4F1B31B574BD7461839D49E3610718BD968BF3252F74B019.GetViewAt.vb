Namespace Daltedex.Entities.Edm_EntityMappingGeneratedViews

    Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
        Inherits System.Data.Mapping.EntityViewContainer

        ''' <summary>
        ''' Returns the view pair at the given index: the one built by the GetView function of that
        ''' number. An index for which this container holds no GetView function is out of range.
        ''' </summary>
        Protected Overrides Function GetViewAt(ByVal index As Integer) As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Only indexes 159 through 180 are matched, 22 cases in all, and each returns the pair
            ' from the GetView function with the same number, so the index and the function name
            ' must stay in step.
            Select Case index
                ' The lowest handled index. Index 159 returns GetView159's pair at once. No two
                ' cases call the same function.
                Case 159
                    Return Me.GetView159()
                Case 160
                    Return Me.GetView160()
                Case 161
                    Return Me.GetView161()
                Case 162
                    Return Me.GetView162()
                Case 163
                    Return Me.GetView163()
                Case 164
                    Return Me.GetView164()
                Case 165
                    Return Me.GetView165()
                Case 166
                    Return Me.GetView166()
                Case 167
                    Return Me.GetView167()
                Case 168
                    Return Me.GetView168()
                Case 169
                    Return Me.GetView169()
                Case 170
                    Return Me.GetView170()
                Case 171
                    Return Me.GetView171()
                Case 172
                    Return Me.GetView172()
                Case 173
                    Return Me.GetView173()
                Case 174
                    Return Me.GetView174()
                Case 175
                    Return Me.GetView175()
                Case 176
                    Return Me.GetView176()
                Case 177
                    Return Me.GetView177()
                Case 178
                    Return Me.GetView178()
                Case 179
                    Return Me.GetView179()
                Case 180
                    ' The highest handled index. A new GetView function can be reached through
                    ' this method only if a matching Case is added here.
                    Return Me.GetView180()
            End Select
            ' Reached only when no Case matched, for example index 158 or 181. Such a call never
            ' returns a pair and always ends in this exception.
            Throw New System.ArgumentOutOfRangeException(index)
        End Function
    End Class
End Namespace
