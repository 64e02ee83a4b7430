' Re-applies localized text to Windows Forms by reading each form's and user control's designer
' resources through ComponentResourceManager and pushing the strings it finds into control
' properties by reflection. ApplyToOpenForms walks the application's open forms and handles only
' those derived from FileScanner.BaseForm. For each such form it afterwards calls a named public
' method when the form type has one. TranslateForm runs the same resource pass for one form,
' without that type check or the follow-up call. SubToChangeAllControlsOnForm does the work and
' recurses through the control tree, so each nested user control gets its own resource manager,
' keyed on its own type.
Namespace App
#Region "Changing Language"
    Module FormLocalizer
        Friend Sub ApplyToOpenForms()
            ' The property names whose resource entries are looked up come from the string table.
            ' TranslateForm rebuilds the same list, so both entry points must be kept in step.
            Dim propertyNames() As String = {StringTable.ReadString(8825), StringTable.ReadString(8834), StringTable.ReadString(8849), StringTable.ReadString(8870), StringTable.ReadString(8893)}
            For Each frm As Form In My.Application.OpenForms
                If TypeOf frm Is FileScanner.BaseForm Then
                    SubToChangeAllControlsOnForm(frm, propertyNames)
                    ' GetMethod with only a name finds public methods. If the form type has none
                    ' by that name, nothing is invoked; if it has overloads, the call throws.
                    Dim MethodToCall As System.Reflection.MethodInfo = frm.GetType().GetMethod(StringTable.ReadString(8930))
                    If MethodToCall IsNot Nothing Then
                        ' The method is invoked with no arguments, so the method found must take
                        ' no parameters.
                        MethodToCall.Invoke(frm, Nothing)
                    End If
                End If
            Next
        End Sub

        Private Sub SubToChangeAllControlsOnForm(ControlMember As Control, propertyNames() As String)

            ' Only forms and user controls get a resource pass of their own. Other controls are
            ' skipped here but are still recursed into below.
            If TypeOf ControlMember Is Form OrElse TypeOf ControlMember Is UserControl Then
                Dim res As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(ControlMember.GetType)
                ' Fields are read from the runtime type, where the designer's control fields live.
                ' The binding flags come from embedded data.
                Dim fields = ControlMember.GetType.GetFields(CType(EmbeddedData.ReadInt32(1860), Reflection.BindingFlags))
                ControlMember.SuspendLayout()

                ' In the first pass, a named member is invoked on each non-null control field
                ' whose type has a property of that name, before any text is changed.
                For i As Integer = 0 To fields.Length - 1
                    If fields(i).FieldType.IsSubclassOf(GetType(Control)) Then
                        If fields(i).FieldType.GetProperty(StringTable.ReadString(8961)) IsNot Nothing Then
                            If fields(i).GetValue(ControlMember) IsNot Nothing Then
                                fields(i).FieldType.InvokeMember(StringTable.ReadString(8961), CType(EmbeddedData.ReadInt32(1872), Reflection.BindingFlags), Nothing, fields(i).GetValue(ControlMember), Nothing)
                            End If
                        End If
                    End If
                Next
                If TypeOf ControlMember Is Form Then
                    Try
                        ' If the lookup fails or returns nothing, the current caption stays.
                        ' Exceptions are swallowed so the rest of the pass still runs.
                        Dim caption = res.GetString(StringTable.ReadString(8988))
                        If caption IsNot Nothing Then ControlMember.Text = caption
                    Catch ex As Exception
                    End Try
                End If
                Dim localizedText As String = Nothing
                For i As Integer = 0 To fields.Length - 1
                    If fields(i).FieldType.GetProperty(StringTable.ReadString(9009), GetType(String)) IsNot Nothing Then
                        Dim FieldName As String = fields(i).Name
                        ' Field names with the string-table prefix are trimmed, and the trimmed
                        ' name becomes the first part of the resource key.
                        If FieldName.StartsWith(StringTable.ReadString(9018)) Then
                            FieldName = FieldName.Substring(EmbeddedData.ReadInt32(1888), FieldName.Length - EmbeddedData.ReadInt32(1892))
                        End If
                        For Each PropertyName As String In propertyNames
                            If fields(i).FieldType.GetProperty(PropertyName, GetType(String)) IsNot Nothing Then
                                ' Resource keys are built as field name, separator string,
                                ' property name. A null result means there is no entry, and the
                                ' property keeps its current value.
                                localizedText = res.GetString(FieldName & StringTable.ReadString(3963) & PropertyName)
                                If localizedText IsNot Nothing Then
                                    fields(i).FieldType.InvokeMember(PropertyName, CType(EmbeddedData.ReadInt32(1900), Reflection.BindingFlags), Nothing, fields(i).GetValue(ControlMember), New Object() {localizedText})
                                End If
                            End If
                        Next
                    End If
                Next
                ' The third pass mirrors the first, calling a second member on the same control
                ' fields with a boolean argument taken from embedded data.
                For i As Integer = 0 To fields.Length - 1
                    If fields(i).FieldType.IsSubclassOf(GetType(Control)) Then
                        If fields(i).FieldType.GetProperty(StringTable.ReadString(8961)) IsNot Nothing Then
                            If fields(i).GetValue(ControlMember) IsNot Nothing Then
                                fields(i).FieldType.InvokeMember(StringTable.ReadString(9021), CType(EmbeddedData.ReadInt32(1928), Reflection.BindingFlags), Nothing, fields(i).GetValue(ControlMember), New Object() {EmbeddedData.ReadInt32(1940) <> 0})
                            End If
                        End If
                    End If
                Next
                ControlMember.ResumeLayout(EmbeddedData.ReadInt32(1948) <> 0)
                ControlMember.PerformLayout()
            End If


            ' Every child is visited, so controls nested in containers are reached. Each user
            ' control found this way starts its own resource pass.
            If ControlMember.Controls.Count > EmbeddedData.ReadInt32(1952) Then
                For Each ctrl As Control In ControlMember.Controls
                    SubToChangeAllControlsOnForm(ctrl, propertyNames)
                Next
            End If

        End Sub

        ''' <summary>
        ''' The pass of ApplyToOpenForms over the controls of one form.
        ''' </summary>
        Friend Sub TranslateForm(frm As Form)
            ' This builds the same property list as ApplyToOpenForms but skips the BaseForm check
            ' and the method call that follows it there.
            Dim propertyNames() As String = {StringTable.ReadString(8825), StringTable.ReadString(8834), StringTable.ReadString(8849), StringTable.ReadString(8870), StringTable.ReadString(8893)}
            SubToChangeAllControlsOnForm(frm, propertyNames)
        End Sub

    End Module
#End Region

End Namespace
