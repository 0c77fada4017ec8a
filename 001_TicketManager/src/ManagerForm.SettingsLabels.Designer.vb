Partial Class ManagerForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents ProvinceComboBox As ComboBox
    Friend WithEvents GeneralSettingsTab As TabPage
    Friend WithEvents ThresholdLabel As Label
    Friend WithEvents HoursLabel As Label
    Friend WithEvents ItemIdColumn As DataGridViewTextBoxColumn
    Friend WithEvents TitleColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents SeverityLabel As Label
    Friend WithEvents EstimateLabel As Label
    Friend WithEvents QuantityLabel As Label
    Friend WithEvents SearchLabel2 As Label
    Friend WithEvents TitleLabel2 As Label
    Friend WithEvents FooterLabel As Label
    Friend WithEvents RefreshLabel As Label
    Friend WithEvents DescriptionLabel2 As Label
    Friend WithEvents NotesLabel As Label
End Class
