<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmSeviye
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSeviye))
        Dim ButtonImageOptions3 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Dim ButtonImageOptions4 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.btnDegistir = New DevExpress.XtraEditors.SimpleButton()
        Me.grpSeviye = New DevExpress.XtraEditors.GroupControl()
        Me.txtSeviyeNo = New DevExpress.XtraEditors.ButtonEdit()
        Me.PanelControl4 = New DevExpress.XtraEditors.PanelControl()
        Me.grpDonem = New DevExpress.XtraEditors.GroupControl()
        Me.txtDonem = New DevExpress.XtraEditors.DateEdit()
        Me.PanelControl3 = New DevExpress.XtraEditors.PanelControl()
        Me.grpFisler = New DevExpress.XtraEditors.GroupControl()
        Me.chkFisList = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.txtSirket = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.grpKayitlar = New DevExpress.XtraEditors.GroupControl()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.secModul = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.secSeviye = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.GridColumn4 = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.grpSeviye, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSeviye.SuspendLayout()
        CType(Me.txtSeviyeNo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDonem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDonem.SuspendLayout()
        CType(Me.txtDonem.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDonem.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFisler, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFisler.SuspendLayout()
        CType(Me.chkFisList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.txtSirket.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpKayitlar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpKayitlar.SuspendLayout()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.secModul, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.secSeviye, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.btnDegistir)
        Me.PanelControl1.Controls.Add(Me.grpSeviye)
        Me.PanelControl1.Controls.Add(Me.PanelControl4)
        Me.PanelControl1.Controls.Add(Me.grpDonem)
        Me.PanelControl1.Controls.Add(Me.PanelControl3)
        Me.PanelControl1.Controls.Add(Me.grpFisler)
        Me.PanelControl1.Controls.Add(Me.PanelControl2)
        Me.PanelControl1.Controls.Add(Me.GroupControl2)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Padding = New System.Windows.Forms.Padding(2)
        Me.PanelControl1.Size = New System.Drawing.Size(270, 618)
        Me.PanelControl1.TabIndex = 0
        '
        'btnDegistir
        '
        Me.btnDegistir.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDegistir.Enabled = False
        Me.btnDegistir.ImageOptions.Image = CType(resources.GetObject("btnDegistir.ImageOptions.Image"), System.Drawing.Image)
        Me.btnDegistir.Location = New System.Drawing.Point(4, 430)
        Me.btnDegistir.Name = "btnDegistir"
        Me.btnDegistir.Size = New System.Drawing.Size(262, 40)
        Me.btnDegistir.TabIndex = 10
        Me.btnDegistir.Text = "Değiştir"
        '
        'grpSeviye
        '
        Me.grpSeviye.CaptionImageOptions.Image = CType(resources.GetObject("grpSeviye.CaptionImageOptions.Image"), System.Drawing.Image)
        Me.grpSeviye.Controls.Add(Me.txtSeviyeNo)
        Me.grpSeviye.CustomHeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpSeviye.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpSeviye.Enabled = False
        Me.grpSeviye.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.grpSeviye.Location = New System.Drawing.Point(4, 373)
        Me.grpSeviye.Name = "grpSeviye"
        Me.grpSeviye.Size = New System.Drawing.Size(262, 51)
        Me.grpSeviye.TabIndex = 9
        Me.grpSeviye.Text = "Seviye"
        '
        'txtSeviyeNo
        '
        Me.txtSeviyeNo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSeviyeNo.EnterMoveNextControl = True
        Me.txtSeviyeNo.Location = New System.Drawing.Point(2, 23)
        Me.txtSeviyeNo.Name = "txtSeviyeNo"
        Me.txtSeviyeNo.Properties.AutoHeight = False
        Me.txtSeviyeNo.Properties.BeepOnError = False
        Me.txtSeviyeNo.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtSeviyeNo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtSeviyeNo.Properties.MaskSettings.Set("MaskManagerType", GetType(DevExpress.Data.Mask.NumericMaskManager))
        Me.txtSeviyeNo.Properties.MaskSettings.Set("mask", "d")
        Me.txtSeviyeNo.Properties.NullText = "0"
        Me.txtSeviyeNo.Size = New System.Drawing.Size(258, 26)
        Me.txtSeviyeNo.TabIndex = 0
        '
        'PanelControl4
        '
        Me.PanelControl4.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl4.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl4.Location = New System.Drawing.Point(4, 369)
        Me.PanelControl4.Name = "PanelControl4"
        Me.PanelControl4.Size = New System.Drawing.Size(262, 4)
        Me.PanelControl4.TabIndex = 8
        '
        'grpDonem
        '
        Me.grpDonem.CaptionImageOptions.Image = CType(resources.GetObject("grpDonem.CaptionImageOptions.Image"), System.Drawing.Image)
        Me.grpDonem.Controls.Add(Me.txtDonem)
        Me.grpDonem.CustomHeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpDonem.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpDonem.Enabled = False
        Me.grpDonem.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.grpDonem.Location = New System.Drawing.Point(4, 318)
        Me.grpDonem.Name = "grpDonem"
        Me.grpDonem.Size = New System.Drawing.Size(262, 51)
        Me.grpDonem.TabIndex = 7
        Me.grpDonem.Text = "Dönem"
        '
        'txtDonem
        '
        Me.txtDonem.AllowDrop = True
        Me.txtDonem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDonem.EditValue = Nothing
        Me.txtDonem.EnterMoveNextControl = True
        Me.txtDonem.Location = New System.Drawing.Point(2, 23)
        Me.txtDonem.Name = "txtDonem"
        Me.txtDonem.Properties.AutoHeight = False
        Me.txtDonem.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtDonem.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Down)})
        Me.txtDonem.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Down)})
        Me.txtDonem.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.TouchUI
        Me.txtDonem.Properties.DisplayFormat.FormatString = "MM-yyyy"
        Me.txtDonem.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.txtDonem.Properties.EditFormat.FormatString = "MM-yyyy"
        Me.txtDonem.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.txtDonem.Properties.MaskSettings.Set("mask", "MM-yyyy")
        Me.txtDonem.Properties.UseMaskAsDisplayFormat = True
        Me.txtDonem.Properties.VistaDisplayMode = DevExpress.Utils.DefaultBoolean.[True]
        Me.txtDonem.Size = New System.Drawing.Size(258, 26)
        Me.txtDonem.TabIndex = 2
        '
        'PanelControl3
        '
        Me.PanelControl3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl3.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl3.Location = New System.Drawing.Point(4, 314)
        Me.PanelControl3.Name = "PanelControl3"
        Me.PanelControl3.Size = New System.Drawing.Size(262, 4)
        Me.PanelControl3.TabIndex = 6
        '
        'grpFisler
        '
        Me.grpFisler.CaptionImageOptions.Image = CType(resources.GetObject("grpFisler.CaptionImageOptions.Image"), System.Drawing.Image)
        Me.grpFisler.Controls.Add(Me.chkFisList)
        ButtonImageOptions3.Image = CType(resources.GetObject("ButtonImageOptions3.Image"), System.Drawing.Image)
        ButtonImageOptions4.Image = CType(resources.GetObject("ButtonImageOptions4.Image"), System.Drawing.Image)
        Me.grpFisler.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("Tümünü Seç", True, ButtonImageOptions3, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "", -1, True, Nothing, True, False, True, Nothing, 0), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("Tümünü Kaldır", True, ButtonImageOptions4, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "", -1, True, Nothing, True, False, True, Nothing, 1)})
        Me.grpFisler.CustomHeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpFisler.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpFisler.Enabled = False
        Me.grpFisler.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.grpFisler.Location = New System.Drawing.Point(4, 59)
        Me.grpFisler.Name = "grpFisler"
        Me.grpFisler.Size = New System.Drawing.Size(262, 255)
        Me.grpFisler.TabIndex = 3
        Me.grpFisler.Text = "Fişler"
        '
        'chkFisList
        '
        Me.chkFisList.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.chkFisList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkFisList.Location = New System.Drawing.Point(2, 23)
        Me.chkFisList.Name = "chkFisList"
        Me.chkFisList.Size = New System.Drawing.Size(258, 230)
        Me.chkFisList.TabIndex = 2
        '
        'PanelControl2
        '
        Me.PanelControl2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl2.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl2.Location = New System.Drawing.Point(4, 55)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(262, 4)
        Me.PanelControl2.TabIndex = 5
        '
        'GroupControl2
        '
        Me.GroupControl2.CaptionImageOptions.Image = CType(resources.GetObject("GroupControl2.CaptionImageOptions.Image"), System.Drawing.Image)
        Me.GroupControl2.Controls.Add(Me.txtSirket)
        Me.GroupControl2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupControl2.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.GroupControl2.Location = New System.Drawing.Point(4, 4)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(262, 51)
        Me.GroupControl2.TabIndex = 4
        Me.GroupControl2.Text = "Şirket"
        '
        'txtSirket
        '
        Me.txtSirket.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSirket.EnterMoveNextControl = True
        Me.txtSirket.Location = New System.Drawing.Point(2, 23)
        Me.txtSirket.Name = "txtSirket"
        Me.txtSirket.Properties.AutoHeight = False
        Me.txtSirket.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtSirket.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Down)})
        Me.txtSirket.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.txtSirket.Size = New System.Drawing.Size(258, 26)
        Me.txtSirket.TabIndex = 0
        '
        'grpKayitlar
        '
        Me.grpKayitlar.CaptionImageOptions.Image = CType(resources.GetObject("grpKayitlar.CaptionImageOptions.Image"), System.Drawing.Image)
        Me.grpKayitlar.Controls.Add(Me.GridControl1)
        Me.grpKayitlar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpKayitlar.Enabled = False
        Me.grpKayitlar.Location = New System.Drawing.Point(270, 0)
        Me.grpKayitlar.Name = "grpKayitlar"
        Me.grpKayitlar.Size = New System.Drawing.Size(544, 618)
        Me.grpKayitlar.TabIndex = 1
        Me.grpKayitlar.Text = "Kayıtlar"
        '
        'GridControl1
        '
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(2, 23)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.secModul, Me.secSeviye})
        Me.GridControl1.Size = New System.Drawing.Size(540, 593)
        Me.GridControl1.TabIndex = 0
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Appearance.FocusedRow.BackColor = DevExpress.LookAndFeel.DXSkinColors.ForeColors.Question
        Me.GridView1.Appearance.FocusedRow.Options.UseBackColor = True
        Me.GridView1.Appearance.HeaderPanel.Options.UseTextOptions = True
        Me.GridView1.Appearance.HeaderPanel.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn1, Me.GridColumn2, Me.GridColumn3, Me.GridColumn4})
        Me.GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsScrollAnnotations.ShowFocusedRow = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView1.OptionsView.ColumnAutoWidth = False
        Me.GridView1.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridView1.OptionsView.EnableAppearanceEvenRow = True
        Me.GridView1.OptionsView.RowAutoHeight = True
        Me.GridView1.OptionsView.ShowAutoFilterRow = True
        Me.GridView1.OptionsView.ShowErrorPanel = DevExpress.Utils.DefaultBoolean.[True]
        Me.GridView1.OptionsView.ShowFooter = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowIndicator = False
        Me.GridView1.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[True]
        '
        'GridColumn1
        '
        Me.GridColumn1.AppearanceHeader.BackColor = DevExpress.LookAndFeel.DXSkinColors.ForeColors.Question
        Me.GridColumn1.AppearanceHeader.Options.UseBackColor = True
        Me.GridColumn1.Caption = "Modül"
        Me.GridColumn1.ColumnEdit = Me.secModul
        Me.GridColumn1.FieldName = "MODUL"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "MODUL", "{0}")})
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 0
        Me.GridColumn1.Width = 128
        '
        'secModul
        '
        Me.secModul.AutoHeight = False
        Me.secModul.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Down)})
        Me.secModul.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("id", "Name1", 20, DevExpress.Utils.FormatType.None, "", False, DevExpress.Utils.HorzAlignment.[Default], DevExpress.Data.ColumnSortOrder.None, DevExpress.Utils.DefaultBoolean.[Default]), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("name", "Modüller")})
        Me.secModul.Name = "secModul"
        '
        'GridColumn2
        '
        Me.GridColumn2.AppearanceHeader.BackColor = DevExpress.LookAndFeel.DXSkinColors.ForeColors.Question
        Me.GridColumn2.AppearanceHeader.Options.UseBackColor = True
        Me.GridColumn2.Caption = "Kayıt Sayısı"
        Me.GridColumn2.DisplayFormat.FormatString = "n0"
        Me.GridColumn2.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn2.FieldName = "SAYI"
        Me.GridColumn2.Name = "GridColumn2"
        Me.GridColumn2.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "SAYI", "{0:n0}")})
        Me.GridColumn2.Visible = True
        Me.GridColumn2.VisibleIndex = 3
        Me.GridColumn2.Width = 46
        '
        'GridColumn3
        '
        Me.GridColumn3.AppearanceHeader.BackColor = DevExpress.LookAndFeel.DXSkinColors.ForeColors.Question
        Me.GridColumn3.AppearanceHeader.Options.UseBackColor = True
        Me.GridColumn3.Caption = "Seviye"
        Me.GridColumn3.ColumnEdit = Me.secSeviye
        Me.GridColumn3.FieldName = "SEVNO"
        Me.GridColumn3.Name = "GridColumn3"
        Me.GridColumn3.Visible = True
        Me.GridColumn3.VisibleIndex = 2
        Me.GridColumn3.Width = 213
        '
        'secSeviye
        '
        Me.secSeviye.AutoHeight = False
        Me.secSeviye.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Down)})
        Me.secSeviye.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("KULSEVNO", "Name3"), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("KULSEVACIKLAMA", "Seviye")})
        Me.secSeviye.Name = "secSeviye"
        '
        'GridColumn4
        '
        Me.GridColumn4.AppearanceHeader.BackColor = DevExpress.LookAndFeel.DXSkinColors.ForeColors.Question
        Me.GridColumn4.AppearanceHeader.Options.UseBackColor = True
        Me.GridColumn4.Caption = "Dönem"
        Me.GridColumn4.FieldName = "DONEM"
        Me.GridColumn4.Name = "GridColumn4"
        Me.GridColumn4.Visible = True
        Me.GridColumn4.VisibleIndex = 1
        Me.GridColumn4.Width = 86
        '
        'FrmSeviye
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(814, 618)
        Me.Controls.Add(Me.grpKayitlar)
        Me.Controls.Add(Me.PanelControl1)
        Me.IconOptions.LargeImage = CType(resources.GetObject("FrmSeviye.IconOptions.LargeImage"), System.Drawing.Image)
        Me.Name = "FrmSeviye"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Obredex Tech Modül Kilitleme"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.grpSeviye, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSeviye.ResumeLayout(False)
        CType(Me.txtSeviyeNo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDonem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDonem.ResumeLayout(False)
        CType(Me.txtDonem.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDonem.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFisler, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFisler.ResumeLayout(False)
        CType(Me.chkFisList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.txtSirket.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpKayitlar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpKayitlar.ResumeLayout(False)
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.secModul, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.secSeviye, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpFisler As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkFisList As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents grpDonem As DevExpress.XtraEditors.GroupControl
    Friend WithEvents PanelControl3 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnDegistir As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpSeviye As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtSeviyeNo As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents PanelControl4 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents grpKayitlar As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn4 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents txtDonem As DevExpress.XtraEditors.DateEdit
    Friend WithEvents secModul As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents secSeviye As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Public WithEvents txtSirket As DevExpress.XtraEditors.ComboBoxEdit
End Class
