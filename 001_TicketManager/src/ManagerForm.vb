' Prepares the manager form on load: it hides controls and removes tabs for each category the
' current user is not allowed, fills the chart-type list, and titles museum labels and columns
' from the company's museum name. Tabs are removed before the final tab selection, so the tab
' shown first is the first one that survived.
Partial Class ManagerForm
    Inherits System.Windows.Forms.Form

    Private Sub ManagerForm_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' When the company does not use partner categories, the partner selector and the partner
        ' company tab are both dropped.
        If Not App.ReceiptUtilities.Company.UsePartnersCategories Then
            LbPartner.Visible = False
            CBPartner.Visible = False
            MainTabs.TabPages.Remove(TabPartnerCompany)
        End If
        ' Without this category, only the monthly report remains: its radio is forced on before
        ' the daily radio is disabled, so a choice is always left that the user can use.
        If Not App.ReceiptUtilities.IsCategoryAllowed("MonthyReport") Then
            MonthlyReportRadio.Checked = True
            DailyReportRadio.Enabled = False
            MainTabs2.TabPages.Remove(DateReportTab)
        End If
        ' These blocks only hide controls inside TabUser; the tab itself is removed further down.
        If Not App.ReceiptUtilities.IsCategoryAllowed("UserManager") Then
            DGVUser.Visible = False
            SaveUsers.Visible = False
            DescriptionTextBox2.Visible = False
        End If
        If Not App.ReceiptUtilities.IsCategoryAllowed("RollManager") Then
            DGVRollAccess.Visible = False
            RollButton.Visible = False
            RollComboBox.Visible = False
            RollLabel.Visible = False
            RollNameBox.Visible = False
        End If
        If Not App.ReceiptUtilities.IsCategoryAllowed("Setting") Then
            MainTabs.TabPages.Remove(GeneralSettingsTab)
            MainTabs.TabPages.Remove(TabProvinceCountry)
        End If
        ' TabUser stays while either UserManager or RollManager is allowed, and goes only when
        ' both are denied.
        If Not App.ReceiptUtilities.IsCategoryAllowed("UserManager") And Not App.ReceiptUtilities.IsCategoryAllowed("RollManager") Then MainTabs.TabPages.Remove(TabUser)
        If Not App.ReceiptUtilities.IsCategoryAllowed("KioskManager") Then MainTabs.TabPages.Remove(TabKiosk)
        If Not App.ReceiptUtilities.IsCategoryAllowed("MuseumManager") Then MainTabs.TabPages.Remove(MuseumTab)
        If Not App.ReceiptUtilities.IsCategoryAllowed("TicketBoothManager") Then MainTabs.TabPages.Remove(TabTicketBooth)
        If Not App.ReceiptUtilities.IsCategoryAllowed("CustomerCategoryManager") Then MainTabs.TabPages.Remove(CustomerCategoryTab)

        ' GetNames returns the enum's names in order of their values, so each combo item is a name
        ' string and not an enum value.
        Dim chartTypes As String() = [Enum].GetNames(GetType(System.Windows.Forms.DataVisualization.Charting.SeriesChartType))
        For Each chartType As String In chartTypes
            ChartTypeComboBox.Items.Add(chartType)
        Next

        ' If() uses "موزه" only when MuseumName is Nothing; an empty title is used as is.
        ' ChrW(&H200C) is a zero-width non-joiner: it joins the plural suffix "ها" to the noun
        ' without a visible space, e.g. "موزه" + ZWNJ + "ها".
        MuseumColumn.HeaderText = If(App.ReceiptUtilities.Company.MuseumName, "موزه") & ChrW(&H200C) & "ها"
        MuseumCol_.HeaderText = If(App.ReceiptUtilities.Company.MuseumName, "موزه") & ChrW(&H200C) & "ها"
        MuseumCol_.Text = If(App.ReceiptUtilities.Company.MuseumName, "موزه") & ChrW(&H200C) & "ها"
        MuseumNameColumn.HeaderText = If(App.ReceiptUtilities.Company.MuseumName, "موزه") & ChrW(&H200C) & "ها"
        MuseumButtonColumn.HeaderText = If(App.ReceiptUtilities.Company.MuseumName, "موزه") & ChrW(&H200C) & "ها"
        MuseumButtonColumn.Text = If(App.ReceiptUtilities.Company.MuseumName, "موزه") & ChrW(&H200C) & "ها"
        Label12.Text = "نفر " & If(App.ReceiptUtilities.Company.MuseumName, "موزه") & ":"
        DateReportTab.Text = "تاریخ و " & If(App.ReceiptUtilities.Company.MuseumName, "موزه")
        BreakdownCheckBox.Text = "به تفکیک " & If(App.ReceiptUtilities.Company.MuseumName, "موزه")
        LabCBMuseum.Text = If(App.ReceiptUtilities.Company.MuseumName, "موزه") & ":"
        TopicColReport.HeaderText = "نام " & If(App.ReceiptUtilities.Company.MuseumName, "موزه")
        MuseumNameCol.HeaderText = "نام " & If(App.ReceiptUtilities.Company.MuseumName, "موزه")
        MuseumTab.Text = "مدیریت " & If(App.ReceiptUtilities.Company.MuseumName, "موزه") & ChrW(&H200C) & "ها"
        TNumberCol.HeaderText = "نفر" & If(App.ReceiptUtilities.Company.MuseumName, "موزه")
        ' Index 4 is the fifth name from the list filled above, so this choice shifts if that
        ' list's order or contents change; it needs at least five names.
        ChartTypeComboBox.SelectedIndex = 4
        ' The tab shown first raises no SelectedIndexChanged, so it is selected anew here: that loads
        ' its data and, where the removals above took away the selected tab, shows the tab now first.
        MainTabs.SelectedIndex = MainTabs.TabCount - 1
        MainTabs.SelectedIndex = 0
    End Sub
End Class
