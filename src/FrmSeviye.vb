' Lets the user pick a company database and see a count of voucher records grouped by voucher
' type, month and level. The user can then move one month's vouchers of the checked types to
' another level. Both constructors call SirketList, which fills the type list from the Config(0)
' module flags, loads company names and the level table, and then calls Liste to fill the summary
' grid. Choosing a company enables the editing groups and reruns Liste. btnDegistir runs one
' UPDATE per checked type, each built by SeviyeDegistir, and refreshes the grid after commit.
' Every query shares the one Baglan connection.
Imports ObredexCommon.Islemler
Imports DevExpress.XtraEditors
Imports ObredexCommon.Obredex
Imports DevExpress.XtraGrid
Imports System.Data.SqlClient

Public Class FrmSeviye
    ''' <summary>
    ''' Optional company database names given by the caller; when Nothing or empty, SirketList reads
    ''' the names from the master SIRKET table instead.
    ''' </summary>
    Dim Sirket As List(Of String)
    ''' <summary>
    ''' Level rows shared by the secSeviye lookup and the level picker dialog, so both show the same
    ''' list, including the extra level 0 row.
    ''' </summary>
    Dim DtSeviye As New DataTable
    ''' <summary>
    ''' The single connection used by every method here; each one closes it if it is open before
    ''' calling Open, because SqlConnection.Open throws on a connection that is already open.
    ''' </summary>
    Dim Baglan As New SqlConnection(ObredexCommon.Islemler.Command.Connection.ConnectionString)
    Dim Msg As New ObredexCommon.Obredex.Editors.Messages(ObredexCommon.Islemler.ApplicationName)
    Dim DtModul As New DataTable
    ''' <summary>
    ''' Holds the level picker dialog between txtSeviyeNo_ButtonClick and the grid handlers, so
    ''' GridKey and GridDoubleClick can close and dispose it.
    ''' </summary>
    Dim f As XtraForm
    ''' <summary>
    ''' Takes a preset company list; it must be stored before SirketList runs, because SirketList
    ''' reads Sirket to choose where the names come from.
    ''' </summary>
    Public Sub New(_sirket As List(Of String))

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Sirket = _sirket
        SirketList()
    End Sub
    ''' <summary>
    ''' Leaves Sirket as Nothing, so SirketList loads every company name from the master database.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SirketList()
    End Sub

    ''' <summary>
    ''' Fills every lookup the form needs, in order: voucher types, period, module table, companies
    ''' and levels. It ends by calling Liste. Any failure is reported through Msg.Hata, and the rest
    ''' of the setup is skipped.
    ''' </summary>
    Sub SirketList()
        Try
            ' Only the first configuration entry is read; each module flag that is set adds one
            ' checklist item, whose Value is the enum member that SeviyeDegistir later switches
            ' on.
            Dim s = Config(0)
            If s.MdlUrun Then
                chkFisList.Items.Add(
                                    New DevExpress.XtraEditors.Controls.CheckedListBoxItem With
                                    {.Description = "Stok Fişi", .Value = Enums.Moduller.StokYonetimi})
            End If
            If s.MdlCari Then
                chkFisList.Items.Add(
                                    New DevExpress.XtraEditors.Controls.CheckedListBoxItem With
                                    {.Description = "Cari Fişi", .Value = Enums.Moduller.CariHesap})
            End If
            If s.MdlFatura Then
                chkFisList.Items.Add(
                                    New DevExpress.XtraEditors.Controls.CheckedListBoxItem With
                                    {.Description = "Fatura", .Value = Enums.Moduller.Fatura})
            End If
            If s.MdlMuhasebe Then
                chkFisList.Items.Add(
                                    New DevExpress.XtraEditors.Controls.CheckedListBoxItem With
                                    {.Description = "Muhasebe Fişi", .Value = Enums.Moduller.Muhasebe})
            End If
            If s.MdlFinansCekSenet Then
                chkFisList.Items.Add(
                                    New DevExpress.XtraEditors.Controls.CheckedListBoxItem With
                                    {.Description = "Çek/Senet Fişi", .Value = Enums.Moduller.CekSenet})
            End If
            If s.MdlFinansKasa Then
                chkFisList.Items.Add(
                                    New DevExpress.XtraEditors.Controls.CheckedListBoxItem With
                                    {.Description = "Kasa Fişi", .Value = Enums.Moduller.Kasa})
            End If
            If s.MdlFinansBanka Then
                chkFisList.Items.Add(
                                    New DevExpress.XtraEditors.Controls.CheckedListBoxItem With
                                    {.Description = "Banka Fişi", .Value = Enums.Moduller.Banka})
            End If
            If s.MdlIrsaliye Then
                chkFisList.Items.Add(
                                    New DevExpress.XtraEditors.Controls.CheckedListBoxItem With
                                    {.Description = "İrsaliye", .Value = Enums.Moduller.Irsaliye})
            End If
            If s.MdlSiparis Then
                chkFisList.Items.Add(
                                    New DevExpress.XtraEditors.Controls.CheckedListBoxItem With
                                    {.Description = "Satış Siparişi", .Value = Enums.Moduller.Siparis})
            End If
            If s.MdlSatinAlmaSiparis Then
                chkFisList.Items.Add(
                                    New DevExpress.XtraEditors.Controls.CheckedListBoxItem With
                                    {.Description = "Satınalma Siparişi", .Value = Enums.Moduller.SatinAlmaSiparis})
            End If
            ' Defaults the period to the current date, so btnDegistir targets the current month
            ' and year unless the user changes it.
            txtDonem.EditValue = Now
            ' The module table is built from the checklist items after they are added, so secModul
            ' offers exactly the types this configuration enables, with the enum value as id.
            DtModul.Columns.Add("id", GetType(Integer))
            DtModul.Columns.Add("name", GetType(String))
            For i As Integer = 0 To chkFisList.Items.Count - 1
                DtModul.Rows.Add(chkFisList.Items(i).Value, chkFisList.Items(i).Description)
            Next
            secModul.DataSource = DtModul
            secModul.ValueMember = "id"
            secModul.DisplayMember = "name"
            ' Durum is True only when a non-empty company list was passed in; Nothing and an empty
            ' list both fall back to the database query.
            Dim Durum As Boolean = False
            If Sirket Is Nothing Then
                Durum = False
            Else
                If Sirket.Count = 0 Then
                    Durum = False
                Else
                    Durum = True
                End If
            End If
            Dim CMD As New SqlCommand
            Dim da As New SqlDataAdapter
            If Durum = True Then
                For v As Integer = 0 To Sirket.Count - 1
                    txtSirket.Properties.Items.Add(Sirket(v).ToString.Trim)
                Next
            Else
                ' The CMD and da objects created above are reused by the level query below, so
                ' their connection and select command are reassigned there.
                If Baglan.State = ConnectionState.Open Then Baglan.Close()
                Baglan.Open()
                CMD.Connection = Baglan
                ' Reads the company database names from the SIRKET table of the master database
                ' named by MasterName, sorted by name.
                CMD.CommandText = "select SIRDBNAME FROM " & MasterName & "..SIRKET WITH(NOLOCK) ORDER BY SIRDBNAME"
                da.SelectCommand = CMD
                Dim Dt As New DataTable
                da.Fill(Dt)
                For v As Integer = 0 To Dt.Rows.Count - 1
                    txtSirket.Properties.Items.Add(Dt.Rows(v)(0).ToString.Trim)
                Next
                If Baglan.State = ConnectionState.Open Then Baglan.Close()
            End If
            If Baglan.State = ConnectionState.Open Then Baglan.Close()
            Baglan.Open()
            CMD.Connection = Baglan
            ' Puts a fixed row with level 0 and text KILITLI in front of the stored levels, and
            ' upper-cases every description so the list looks uniform.
            CMD.CommandText = "SELECT 0 KULSEVNO,upper('Kilitli') KULSEVACIKLAMA" & vbCrLf &
            "UNION ALL" & vbCrLf &
            "SELECT KULSEVNO,UPPER(KULSEVACIKLAMA) from " & MasterName & "..KULSEVIYE"
            da.SelectCommand = CMD
            da.Fill(DtSeviye)
            secSeviye.DataSource = DtSeviye
            secSeviye.ValueMember = "KULSEVNO"
            secSeviye.DisplayMember = "KULSEVACIKLAMA"

            CMD.CommandText = "select KULKOD,KULADI from " & MasterName & "..TKULDETAY WITH(NOLOCK)"
            da.Fill(DtKullanicilar)
            If Baglan.State = ConnectionState.Open Then Baglan.Close()
            ' Usually returns at once, because nothing has been selected in txtSirket yet; the
            ' grid fills when the user picks a company.
            Liste()
        Catch ex As Exception
            Msg.Hata(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills GridControl1 with one row per voucher type, month, year and level for the selected
    ''' company, showing how many records share that combination. The row's MODUL number is passed
    ''' on to FrmFisList when the user double-clicks it.
    ''' </summary>
    Public Sub Liste()
        Try
            ' With no company selected there is no database to switch to, so the grid keeps its
            ' previous contents.
            If txtSirket.SelectedIndex = -1 Then Exit Sub
            If Baglan.State = ConnectionState.Open Then Baglan.Close()
            Baglan.Open()
            Dim CMD As New SqlCommand
            CMD.Connection = Baglan
            ' USE switches the connection to the selected company, with any ']' doubled so the
            ' name stays inside the brackets. Each union branch groups one voucher table by month,
            ' year and level. DONEM pads one-digit months, so month 3 gives '03-' and month 11
            ' gives '11-', each followed by the year. Rows sort by YIL, AY, MODUL and then SAYI.
            CMD.CommandText = "USE [" & txtSirket.SelectedItem.ToString.Trim.Replace("]", "]]") & "] SELECT * FROM (" & vbCrLf &
            "select 1 MODUL," & vbCrLf &
            "(CASE WHEN LEN(CAST(MONTH(STKFISTAR) AS varchar))=1 THEN '0' ELSE '' END) + CAST(MONTH(STKFISTAR) AS varchar) + '-' + CAST(YEAR(STKFISTAR) AS varchar) AS DONEM," & vbCrLf &
            "COUNT(*) SAYI,STKFISSEVNO AS SEVNO,YEAR(STKFISTAR) YIL,MONTH(STKFISTAR) AY from STKFIS WITH(NOLOCK)" & vbCrLf &
            "GROUP BY MONTH(STKFISTAR),YEAR(STKFISTAR),STKFISSEVNO" & vbCrLf &
            "UNION ALL" & vbCrLf &
            "select 2 MODUL," & vbCrLf &
            "(CASE WHEN LEN(CAST(MONTH(CARFISTAR) AS varchar))=1 THEN '0' ELSE '' END) + CAST(MONTH(CARFISTAR) AS varchar) + '-' + CAST(YEAR(CARFISTAR) AS varchar) AS DONEM," & vbCrLf &
            "COUNT(*) SAYI,CARFISSEVNO AS SEVNO,YEAR(CARFISTAR) YIL,MONTH(CARFISTAR) AY from CARFIS WITH(NOLOCK)" & vbCrLf &
            "GROUP BY MONTH(CARFISTAR),YEAR(CARFISTAR),CARFISSEVNO" & vbCrLf &
            "UNION ALL" & vbCrLf &
            "select 3 MODUL," & vbCrLf &
            "(CASE WHEN LEN(CAST(MONTH(FATFISTAR) AS varchar))=1 THEN '0' ELSE '' END) + CAST(MONTH(FATFISTAR) AS varchar) + '-' + CAST(YEAR(FATFISTAR) AS varchar) AS DONEM," & vbCrLf &
            "COUNT(*) SAYI,FATFISSEVNO AS SEVNO,YEAR(FATFISTAR) YIL,MONTH(FATFISTAR) AY from FATFIS WITH(NOLOCK)" & vbCrLf &
            "GROUP BY MONTH(FATFISTAR),YEAR(FATFISTAR),FATFISSEVNO" & vbCrLf &
            "UNION ALL" & vbCrLf &
            "select 4 MODUL," & vbCrLf &
            "(CASE WHEN LEN(CAST(MONTH(MUHFISTAR) AS varchar))=1 THEN '0' ELSE '' END) + CAST(MONTH(MUHFISTAR) AS varchar) + '-' + CAST(YEAR(MUHFISTAR) AS varchar) AS DONEM," & vbCrLf &
            "COUNT(*) SAYI,MUHFISSEVNO AS SEVNO,YEAR(MUHFISTAR) YIL,MONTH(MUHFISTAR) AY from MUHFIS WITH(NOLOCK)" & vbCrLf &
            "GROUP BY MONTH(MUHFISTAR),YEAR(MUHFISTAR),MUHFISSEVNO" & vbCrLf &
            " UNION ALL" & vbCrLf &
            "select 5 MODUL," & vbCrLf &
            "(CASE WHEN LEN(CAST(MONTH(CSNFISTAR) AS varchar))=1 THEN '0' ELSE '' END) + CAST(MONTH(CSNFISTAR) AS varchar) + '-' + CAST(YEAR(CSNFISTAR) AS varchar) AS DONEM," & vbCrLf &
            "COUNT(*) SAYI,CSNFISSEVNO AS SEVNO,YEAR(CSNFISTAR) YIL,MONTH(CSNFISTAR) AY from CSNFIS WITH(NOLOCK)" & vbCrLf &
            "GROUP BY MONTH(CSNFISTAR),YEAR(CSNFISTAR),CSNFISSEVNO" & vbCrLf &
            " UNION ALL" & vbCrLf &
            "select 38 MODUL," & vbCrLf &
            "(CASE WHEN LEN(CAST(MONTH(KASFISTAR) AS varchar))=1 THEN '0' ELSE '' END) + CAST(MONTH(KASFISTAR) AS varchar) + '-' + CAST(YEAR(KASFISTAR) AS varchar) AS DONEM," & vbCrLf &
            "COUNT(*) SAYI,KASFISSEVNO AS SEVNO,YEAR(KASFISTAR) YIL,MONTH(KASFISTAR) AY from KASAFIS WITH(NOLOCK)" & vbCrLf &
            "GROUP BY MONTH(KASFISTAR),YEAR(KASFISTAR),KASFISSEVNO" & vbCrLf &
            " UNION ALL" & vbCrLf &
            "select 39 MODUL," & vbCrLf &
            "(CASE WHEN LEN(CAST(MONTH(BANFISTAR) AS varchar))=1 THEN '0' ELSE '' END) + CAST(MONTH(BANFISTAR) AS varchar) + '-' + CAST(YEAR(BANFISTAR) AS varchar) AS DONEM," & vbCrLf &
            "COUNT(*) SAYI,BANFISSEVNO AS SEVNO,YEAR(BANFISTAR) YIL,MONTH(BANFISTAR) AY from BANKAFIS WITH(NOLOCK)" & vbCrLf &
            "GROUP BY MONTH(BANFISTAR),YEAR(BANFISTAR),BANFISSEVNO)SS ORDER BY YIL,AY,MODUL,SAYI"
            Dim sqlda As New SqlDataAdapter(CMD)
            Dim sqldt As New DataTable
            sqlda.Fill(sqldt)
            ' A new DataTable is bound on each call, replacing the rows from the previous company
            ' or the previous update.
            GridControl1.DataSource = sqldt
            If Baglan.State = ConnectionState.Open Then Baglan.Close()

        Catch ex As Exception
            Msg.Hata(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Turns the period, type, level, button and record groups on only while a company is selected,
    ''' then refreshes the grid for that company. Errors here are swallowed.
    ''' </summary>
    Private Sub txtSirket_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtSirket.SelectedIndexChanged
        Try
            If txtSirket.SelectedIndex = -1 Then
                grpDonem.Enabled = False
                grpFisler.Enabled = False
                grpSeviye.Enabled = False
                btnDegistir.Enabled = False
                grpKayitlar.Enabled = False
            Else
                grpDonem.Enabled = True
                grpFisler.Enabled = True
                grpSeviye.Enabled = True
                btnDegistir.Enabled = True
                grpKayitlar.Enabled = True
            End If
            Liste()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub FrmSeviye_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' The custom button with GroupIndex 0 checks every voucher type; any other button unchecks
    ''' them all.
    ''' </summary>
    Private Sub grpFisler_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grpFisler.CustomButtonClick
        Try
            If e.Button.Properties.GroupIndex = 0 Then
                'tümünü seç
                chkFisList.CheckAll()
            Else
                chkFisList.UnCheckAll()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new read-only dialog on each click, listing DtSeviye, and shows it modally.
    ''' Choosing a row, by double-click or Enter, copies its level number into txtSeviyeNo. Escape
    ''' closes the dialog without a choice.
    ''' </summary>
    Private Sub txtSeviyeNo_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles txtSeviyeNo.ButtonClick
        Try
            f = New DevExpress.XtraEditors.XtraForm()
            f.MaximizeBox = False
            f.MinimizeBox = False
            f.Text = "Seviye Listesi"
            f.Size = New Size(300, 550)
            Dim grid As New DevExpress.XtraGrid.GridControl()
            Dim view As New DevExpress.XtraGrid.Views.Grid.GridView()
            grid.MainView = view
            grid.Dock = DockStyle.Fill
            f.Controls.Add(grid)
            f.WindowState = FormWindowState.Normal
            f.StartPosition = FormStartPosition.CenterScreen
            ' Binds the same DtSeviye loaded in SirketList, so the dialog needs no query; the
            ' caption lines below rely on its KULSEVNO and KULSEVACIKLAMA columns.
            grid.DataSource = DtSeviye
            view.OptionsBehavior.Editable = False
            view.OptionsSelection.EnableAppearanceFocusedCell = False
            view.OptionsView.ShowGroupPanel = False
            view.OptionsView.ShowIndicator = False
            view.Columns("KULSEVNO").Caption = "Seviye No"
            view.Columns("KULSEVACIKLAMA").Caption = "Açıklama"
            ' Handlers are attached to this grid only, which is disposed with the dialog, so
            ' repeated clicks do not pile up handlers on a shared control.
            AddHandler grid.DoubleClick, AddressOf GridDoubleClick
            AddHandler grid.KeyDown, AddressOf GridKey
            view.BestFitColumns()
            f.ShowDialog()

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Enter reuses the double-click path with the same grid as sender, so both ways of choosing a
    ''' row behave alike.
    ''' </summary>
    Private Sub GridKey(sender As Object, e As KeyEventArgs)
        Try
            If e.KeyCode = Keys.Enter Then
                GridDoubleClick(sender, e)
            ElseIf e.KeyCode = Keys.Escape Then
                f.Close()
                f.Dispose()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Works for both callers because each passes the dialog's GridControl as sender; the focused
    ''' row's KULSEVNO goes into txtSeviyeNo as text, then the dialog stored in f is closed.
    ''' </summary>
    Private Sub GridDoubleClick(sender As Object, e As EventArgs)
        Try
            txtSeviyeNo.Text = TryCast(TryCast(sender, GridControl).MainView, Views.Grid.GridView).GetFocusedRowCellValue("KULSEVNO").ToString
            f.Close()
            f.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens FrmFisList for the double-clicked summary row, passing its type number, the company
    ''' name, month, year and level, so the matching vouchers can be listed.
    ''' </summary>
    Private Sub GridControl1_DoubleClick(sender As Object, e As EventArgs) Handles GridControl1.DoubleClick
        Try
            ' Negative handles mean no data row is focused, so there are no cells to read.
            If GridView1.FocusedRowHandle < 0 Then Exit Sub
            Dim Modul As Integer = CType(GridView1.GetFocusedRowCellValue("MODUL").ToString.Trim, Integer)
            Dim Ay As Integer = CType(GridView1.GetFocusedRowCellValue("AY").ToString.Trim, Integer)
            Dim Yil As Integer = CType(GridView1.GetFocusedRowCellValue("YIL").ToString.Trim, Integer)
            Dim Seviye As Integer = CType(GridView1.GetFocusedRowCellValue("SEVNO").ToString.Trim, Integer)
            Dim Frm As New FrmFisList(Modul, txtSirket.SelectedItem.ToString, Ay, Yil, Seviye)
            Frm.ShowDialog()
        Catch ex As Exception
            Msg.Hata(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Checks that at least one type and a period are selected and asks for confirmation. It then
    ''' updates the level of the chosen month's vouchers for each checked type inside one
    ''' transaction. On success it refreshes the grid and shows a completion message. On failure it
    ''' closes the connection and reports the error.
    ''' </summary>
    Private Sub btnDegistir_Click(sender As Object, e As EventArgs) Handles btnDegistir.Click
        Try
            ' An empty level box yields Nothing, which becomes 0 for an Integer, the same number
            ' as the KILITLI row in the level list.
            Dim Seviye As Integer = If(txtSeviyeNo.Text = "", Nothing, CType(txtSeviyeNo.Text.Trim, Integer))
            Dim Ay As Integer = 0
            Dim Yil As Integer = 0
            If chkFisList.CheckedItemsCount = 0 Then
                Msg.Mesaj("Lütfen Değişiklik Yapılacak Fiş Seçimi Yapınız ...", True)
                Exit Sub
            End If
            If txtDonem.EditValue Is Nothing Then
                Msg.Mesaj("Lütfen Dönem Belirtiniz ...", True)
                txtDonem.Focus()
                Exit Sub
            Else
                If txtDonem.EditValue.ToString.Trim = "" Then
                    Msg.Mesaj("Lütfen Dönem Belirtiniz ...", True)
                    txtDonem.Focus()
                    Exit Sub
                End If
            End If

            ' Only the month and year of the period are used; the day part of the date is ignored.
            Ay = CType(txtDonem.EditValue, Date).Month
            Yil = CType(txtDonem.EditValue, Date).Year
            ' Anything other than OK from the confirmation cancels before the connection is
            ' opened.
            If Msg.Sor("İşlemi Başlatmak İstediğinizden Emin misiniz ...", False) <> Windows.Forms.DialogResult.OK Then Exit Sub

            If Baglan.State = ConnectionState.Open Then Baglan.Close()
            Baglan.Open()

            Dim CMD As New SqlCommand
            CMD.Connection = Baglan
            ' Each checked type runs its own UPDATE on the same open connection, all in one
            ' transaction: if a later one throws, closing the connection rolls the earlier ones
            ' back and Msg.Hata reports the error.
            CMD.Transaction = Baglan.BeginTransaction()
            ' Walks every item by index and acts only on the checked ones, passing the item's enum
            ' value to SeviyeDegistir.
            For i As Integer = 0 To chkFisList.Items.Count - 1
                If chkFisList.GetItemChecked(i) = True Then
                    CMD.CommandText = SeviyeDegistir(chkFisList.GetItemValue(i), Ay, Yil, Seviye)
                    CMD.ExecuteNonQuery()
                End If
            Next
            CMD.Transaction.Commit()
            If Baglan.State = ConnectionState.Open Then Baglan.Close()
            ' Reloads the grid after commit, so the counts now appear under the new level.
            Liste()
            Msg.Mesaj("Seviye Değiştirme İşlemi Başarıyla Tamamlandı ...", False)

        Catch ex As Exception
            If Baglan.State = ConnectionState.Open Then Baglan.Close()
            Msg.Hata(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the UPDATE text for one voucher type. The Select Case picks the table, the level
    ''' column and the date column, and the selected company names the target database. Any
    ''' exception is rethrown, so btnDegistir's handler closes the connection and reports it.
    ''' </summary>
    Function SeviyeDegistir(_mdl As Enums.Moduller, Ay As Integer, Yil As Integer, Seviye As Integer) As String
        Try
            Dim TblName As String = ""
            Dim FisSevNo As String = ""
            Dim FisTar As String = ""
            Select Case _mdl
                Case Enums.Moduller.StokYonetimi
                    TblName = "STKFIS"
                    FisSevNo = "STKFISSEVNO"
                    FisTar = "STKFISTAR"
                Case Enums.Moduller.CariHesap
                    TblName = "CARFIS"
                    FisSevNo = "CARFISSEVNO"
                    FisTar = "CARFISTAR"
                Case Enums.Moduller.Fatura
                    TblName = "FATFIS"
                    FisSevNo = "FATFISSEVNO"
                    FisTar = "FATFISTAR"
                Case Enums.Moduller.Muhasebe
                    TblName = "MUHFIS"
                    FisTar = "MUHFISTAR"
                    FisSevNo = "MUHFISSEVNO"
                Case Enums.Moduller.Kasa
                    TblName = "KASAFIS"
                    FisSevNo = "KASFISSEVNO"
                    FisTar = "KASFISTAR"
                Case Enums.Moduller.Banka
                    TblName = "BANKAFIS"
                    FisSevNo = "BANFISSEVNO"
                    FisTar = "BANFISTAR"
                Case Enums.Moduller.CekSenet
                    TblName = "CSNFIS"
                    FisSevNo = "CSNFISSEVNO"
                    FisTar = "CSNFISTAR"
            End Select
            ' Uses the [database]..table form with ']' doubled in the name, so no USE is needed.
            ' The numbers are written as quoted strings; for example, level 2 and month 5 give set
            ' STKFISSEVNO='2' WHERE MONTH(STKFISTAR)='5', followed by the matching YEAR test.
            Return "UPDATE [" & Replace(CStr(txtSirket.SelectedItem), "]", "]]") & "].." & TblName & vbCrLf &
            "set " & FisSevNo & "='" & Seviye & "' WHERE MONTH(" & FisTar & ")='" & Ay & "' AND YEAR(" & FisTar & ")='" & Yil & "'"

        Catch ex As Exception
            Throw
        End Try
    End Function
End Class
