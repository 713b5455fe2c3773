<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GroupComboBox

    Private WithEvents mList As GroupListBox

End Class
