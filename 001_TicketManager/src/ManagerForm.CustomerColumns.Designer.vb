Partial Class ManagerForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents CustomerComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents CustomerTotalCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ExportExcelCustomerButton As System.Windows.Forms.Button
    Friend WithEvents FactureNumberColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FactureIdColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FactureDateColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FactureTimeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NumbersColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PricesColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DiscountColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TotalPriceColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CancelColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ForeignColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents CountryComboColumn As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents ProvinceComboColumn As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents CustomerCategoryComboColumn As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents PayBillTypeComboColumn As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents PayCodeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ReprintTimesColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CashierKioskComboColumn As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents NumberColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UsedNumberColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UsedColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents CheckedDateColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CheckedTimeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CustomerFullNameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ValidityTimeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CustomerIdColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CustomerCodeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FullNameCustomerColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FatherNameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ExtraTextColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BuyTicketCountColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TotalOrdersColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MobileColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CustomerCategoryTypeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TicketValidationColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PurchaseCeilingColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EditCustomerButtonColumn As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents FacturesButtonColumn As System.Windows.Forms.DataGridViewButtonColumn
End Class
