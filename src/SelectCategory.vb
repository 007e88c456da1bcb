Public Class SelectCategory

    ''' <summary>
    ''' The value of the chosen entry, 0 when none is chosen. Set before ShowDialog, it selects
    ''' the entry with that value.
    ''' </summary>
    Public Property SelectedCategory() As Integer
        Get
            If CboCategory.SelectedIndex < 0 Then Return 0
            Return Convert.ToInt32(CboCategory.SelectedValue)
        End Get
        Set(ByVal Value As Integer)
            ' The combo values are the ComboItem strings that MainForm.PopulateCategory binds.
            CboCategory.SelectedValue = Value.ToString
        End Set
    End Property
End Class
