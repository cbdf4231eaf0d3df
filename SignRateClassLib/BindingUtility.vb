''' <summary>
''' Binds the forms' controls to their DataTables: the binding itself, the lookup lists, and the
''' Format and Parse handlers that turn a date, a time or a milepost into text and an empty entry
''' into a NULL.
''' </summary>
Public NotInheritable Class BindingUtility

    Public Shared Function AddBinding(ByVal ctl As Control, ByVal propertyName As String, ByVal dataSource As Object, _
                                      ByVal dataMember As String, ByVal format As ConvertEventHandler, _
                                      ByVal parse As ConvertEventHandler) As Binding
        Dim ctlBinding As New Binding(propertyName, dataSource, dataMember)
        If format IsNot Nothing Then AddHandler ctlBinding.Format, format
        If parse IsNot Nothing Then AddHandler ctlBinding.Parse, parse
        ' A list on a tab page not yet shown may not have been connected to its rows; setting its
        ' source again connects it, so the bound value finds its item.
        Dim combo As ComboBox = TryCast(ctl, ComboBox)
        If combo IsNot Nothing AndAlso combo.DataSource IsNot Nothing AndAlso combo.Items.Count = 0 AndAlso combo.BindingContext IsNot Nothing Then
            Dim source As Object = combo.DataSource
            Dim display As String = combo.DisplayMember
            Dim value As String = combo.ValueMember
            combo.DataSource = Nothing
            BindLookup(combo, display, value, source)
        End If
        ctl.DataBindings.Add(ctlBinding)
        Return ctlBinding
    End Function

    ''' <summary>
    ''' The list's members are set before its source, so the items are the table's DataRowViews.
    ''' </summary>
    Public Shared Sub BindLookup(ByVal combo As ListControl, ByVal displayMember As String, ByVal valueMember As String, ByVal dataSource As Object)
        combo.DisplayMember = displayMember
        combo.ValueMember = valueMember
        combo.DataSource = dataSource
    End Sub

    Public Shared Sub FormatDateTimeToShortDateString(ByVal sender As Object, ByVal e As ConvertEventArgs)
        If TypeOf e.Value Is Date Then
            e.Value = CDate(e.Value).ToShortDateString()
        ElseIf e.Value Is Nothing OrElse e.Value Is DBNull.Value Then
            e.Value = ""
        End If
    End Sub

    Public Shared Sub FormatDateTimeToShortTimeString(ByVal sender As Object, ByVal e As ConvertEventArgs)
        If TypeOf e.Value Is Date Then
            e.Value = CDate(e.Value).ToShortTimeString()
        ElseIf e.Value Is Nothing OrElse e.Value Is DBNull.Value Then
            e.Value = ""
        End If
    End Sub

    Public Shared Sub FormatMilepost(ByVal sender As Object, ByVal e As ConvertEventArgs)
        If e.Value Is Nothing OrElse e.Value Is DBNull.Value Then
            e.Value = ""
        Else
            e.Value = Format(CDec(e.Value), "0.000")
        End If
    End Sub

    Public Shared Sub ParseTextNull(ByVal sender As Object, ByVal e As ConvertEventArgs)
        If e.Value Is Nothing OrElse (TypeOf e.Value Is String AndAlso CStr(e.Value).Trim() = "") Then
            e.Value = DBNull.Value
        End If
    End Sub
End Class
