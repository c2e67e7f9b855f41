Imports System.Reflection
Imports DevExpress.XtraGrid
Imports ObredexCommon

''' <summary>
''' Drives FrmSeviye and FrmFisList as a user does, on the example data. SIRKET01 is only read;
''' the tests that write use SIRKET02, each on documents that no other test changes.
''' </summary>
Public Class FrmSeviyeTests
    Implements IClassFixture(Of Sunucu)

    ''' <summary>
    ''' Showing the form runs its load code before the test looks at it; Nothing becomes an empty
    ''' list, which Baslangic_SirketleriModulleriVeBuAyiGosterir shows offers both example
    ''' companies, and setting sirket selects it as a user would.
    ''' </summary>
    Private Shared Function Ac(Optional sirketler As List(Of String) = Nothing, Optional sirket As String = Nothing) As FrmSeviye
        Dim frm As New FrmSeviye(If(sirketler, New List(Of String)))
        frm.Show()
        If sirket IsNot Nothing Then frm.txtSirket.SelectedItem = sirket
        Return frm
    End Function

    ''' <summary>Runs eylem while a timer hands each modal form that opens, once, to cevap; a failing
    ''' cevap closes the form and fails the test.</summary>
    Private Shared Sub Modal(eylem As Action, cevap As Action(Of Form))
        ' A modal ShowDialog inside eylem pumps messages, so Tick fires while eylem is still
        ' blocked and cevap gets the form then; Gorulen keeps a form that stays open from being
        ' handed over twice, and Hata keeps only the first failure.
        Dim Gorulen As New HashSet(Of Form), Hata As Exception = Nothing
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal AndAlso f.Visible AndAlso Gorulen.Add(f) Then
                                       Try
                                           cevap(f)
                                       Catch ex As Exception
                                           Hata = If(Hata, ex)
                                           ' Closing ends the blocked ShowDialog, so eylem can
                                           ' return and the failure surfaces once the timer has
                                           ' stopped.
                                           f.Close()
                                       End Try
                                   End If
                               Next
                           End Sub
        t.Start()
        eylem()
        t.Stop()
        If Hata IsNot Nothing Then Throw Hata
    End Sub

    ''' <summary>Answers every message box with yanit; gives "caption: text" of each.</summary>
    Private Shared Function Mesajlar(frm As FrmSeviye, Optional yanit As DialogResult = DialogResult.OK) As List(Of String)
        Dim Liste As New List(Of String)
        Modal(Sub() frm.btnDegistir.PerformClick(),
              Sub(f)
                  ' The text of a message box is read from its private msgbox_text field by
                  ' reflection, and setting DialogResult closes the modal form with that answer.
                  Liste.Add(f.Text & ": " & CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                  f.DialogResult = yanit
              End Sub)
        Return Liste
    End Function

    Private Shared Sub Olay(kontrol As Control, ad As String, e As EventArgs)
        ' Calls the protected On method of that name, such as OnDoubleClick or OnKeyDown, so the
        ' control raises its event as if the user had acted.
        GetType(Control).GetMethod(ad, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(kontrol, {e})
    End Sub

    Private Shared Function Izgara(g As GridControl) As DataGridView
        Return DirectCast(g.Controls("Grid"), DataGridView)
    End Function

    ''' <summary>What a grid line shows in the given columns, joined with "|".</summary>
    Private Shared Function Satir(g As GridControl, i As Integer, ParamArray alanlar As String()) As String
        ' FormattedValue gives the text as displayed, so SEVNO reads as a level name such as
        ' KILITLI rather than its number.
        Return String.Join("|", alanlar.Select(Function(a) Izgara(g).Rows(i).Cells(a).FormattedValue))
    End Function

    Private Shared Sub Deger(sql As String)
        Using Baglan As New SqlConnection(Sunucu.Baglanti)
            Baglan.Open()
            ' Writes straight to the server, not through the form, to set up data a test needs.
            Call New SqlCommand(sql, Baglan).ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>The levels of a SIRKET02 table in document order, e.g. "3,0,1".</summary>
    Private Shared Function Seviyeler(tablo As String, onek As String) As String
        Dim Dt As New DataTable
        ' For tablo STKFIS and onek STKFIS this selects STKFISSEVNO from SIRKET02..STKFIS ordered
        ' by STKFISNO; KASAFIS takes the onek KASFIS instead.
        Call New SqlDataAdapter("SELECT " & onek & "SEVNO FROM SIRKET02.." & tablo & " ORDER BY " & onek & "NO", Sunucu.Baglanti).Fill(Dt)
        Return String.Join(",", Dt.Rows.Cast(Of DataRow).Select(Function(r) r(0)))
    End Function

    Private Shared Sub Hazirla(frm As FrmSeviye, donem As Object, seviye As String, ParamArray moduller As String())
        For i = 0 To frm.chkFisList.Items.Count - 1
            ' Each module is checked only if named in moduller, so earlier checks never carry
            ' over; with no names all are cleared.
            frm.chkFisList.SetItemChecked(i, moduller.Contains(CStr(frm.chkFisList.Items(i).Description)))
        Next
        frm.txtDonem.EditValue = donem
        frm.txtSeviyeNo.Text = seviye
    End Sub

    <Fact>
    Public Sub Baslangic_SirketleriModulleriVeBuAyiGosterir()
        Using frm = Ac()
            Assert.Equal({"SIRKET01", "SIRKET02"}, frm.txtSirket.Properties.Items.Cast(Of String))
            Assert.Equal({"Stok Fişi", "Cari Fişi", "Fatura", "Muhasebe Fişi", "Çek/Senet Fişi", "Kasa Fişi", "Banka Fişi"},
                         frm.chkFisList.Items.Cast(Of Object).Select(Function(i) CStr(i.Description)))
            ' The period defaults to the current month, written as MM-yyyy.
            Assert.Equal(Now.ToString("MM-yyyy"), frm.txtDonem.Text)
            Assert.False(frm.grpFisler.Enabled Or frm.grpDonem.Enabled Or frm.grpSeviye.Enabled Or frm.grpKayitlar.Enabled Or frm.btnDegistir.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub SirketAdlariyla_YalnizOnlariSunar()
        Using frm = Ac(New List(Of String) From {"SIRKET02", " BASKA "})
            ' Only the given names are offered, trimmed, and the example companies drop out.
            Assert.Equal({"SIRKET02", "BASKA"}, frm.txtSirket.Properties.Items.Cast(Of String))
        End Using
    End Sub

    <Fact>
    Public Sub SirketSecilince_IzgaraSayilariAdlariylaGosterir()
        Using frm = Ac(sirket:="SIRKET01")
            Assert.True(frm.grpFisler.Enabled And frm.grpDonem.Enabled And frm.grpSeviye.Enabled And frm.grpKayitlar.Enabled And frm.btnDegistir.Enabled)
            Dim g = frm.GridControl1
            Assert.Equal(17, Izgara(g).Rows.Count)
            Assert.Equal("Stok Fişi|05-2025|KILITLI|1", Satir(g, 0, "MODUL", "DONEM", "SEVNO", "SAYI"))
            Assert.Equal("Banka Fişi|05-2025|KILITLI|1", Satir(g, 3, "MODUL", "DONEM", "SEVNO", "SAYI"))
            Assert.Equal("Stok Fişi|05-2026|MUHASEBE ONAYLI|1", Satir(g, 4, "MODUL", "DONEM", "SEVNO", "SAYI"))
            ' The footer shows the row count, 17, and the sum of SAYI, 20, the number of documents
            ' that IzgaraSatiri_CiftTiklaninca_SaydigiFisleriListeler finds in total.
            Assert.Equal("17|20", g.Controls("Footer").Controls("MODUL").Text & "|" & g.Controls("Footer").Controls("SAYI").Text)
        End Using
    End Sub

    <Fact>
    Public Sub BaslikDugmeleri_TumunuSecerVeKaldirir()
        Using frm = Ac(sirket:="SIRKET01")
            Dim Dugmeler = frm.grpFisler.Controls.OfType(Of Button)().ToList()
            Dugmeler.First(Function(b) b.Text = "Tümünü Seç").PerformClick()
            Assert.Equal(7, frm.chkFisList.CheckedItemsCount)
            Dugmeler.First(Function(b) b.Text = "Tümünü Kaldır").PerformClick()
            Assert.Equal(0, frm.chkFisList.CheckedItemsCount)
        End Using
    End Sub

    <Fact>
    Public Sub SeviyeListesi_SecilenSeviyeyiKutuyaYazar()
        Using frm = Ac(sirket:="SIRKET01")
            Dim Kapandi = False
            Dim Sec = Sub(sira As Integer, ad As String, e As EventArgs)
                          ' The button inside txtSeviyeNo opens the level list; the row at sira is
                          ' focused and the named event raised, and Kapandi records whether the
                          ' list closed by itself.
                          Modal(Sub() frm.txtSeviyeNo.Controls.OfType(Of Button)().First().PerformClick(),
                                Sub(f)
                                    Dim g = f.Controls.OfType(Of GridControl)().Single()
                                    Assert.Equal("0|KILITLI,1|MUHASEBE ONAYLI,2|YÖNETICI ONAYLI,3|KAPALI DÖNEM",
                                                 String.Join(",", Enumerable.Range(0, Izgara(g).Rows.Count).Select(Function(i) Satir(g, i, "KULSEVNO", "KULSEVACIKLAMA"))))
                                    DirectCast(g.MainView, Views.Grid.GridView).FocusedRowHandle = sira
                                    Olay(g, ad, e)
                                    Kapandi = Not f.Visible
                                    If f.Visible Then f.Close()
                                End Sub)
                      End Sub
            Sec(2, "OnKeyDown", New KeyEventArgs(Keys.Enter))
            Assert.Equal("2 True", frm.txtSeviyeNo.Text & " " & Kapandi)
            Sec(3, "OnDoubleClick", EventArgs.Empty)
            Assert.Equal("3 True", frm.txtSeviyeNo.Text & " " & Kapandi)
            ' Escape closes the list without taking the focused level, so the box keeps 3.
            Sec(1, "OnKeyDown", New KeyEventArgs(Keys.Escape))
            Assert.Equal("3 True", frm.txtSeviyeNo.Text & " " & Kapandi)
        End Using
    End Sub

    <Fact>
    Public Sub Degistir_SeciliModullerinODonemdekiFisleriniDegistirir()
        Using frm = Ac(sirket:="SIRKET02")
            Hazirla(frm, New Date(2026, 5, 1), "3", "Stok Fişi", "Muhasebe Fişi", "Kasa Fişi")
            ' The first message is the confirmation that OK answers, the second the report of
            ' success.
            Assert.Equal({ApplicationName & ": İşlemi Başlatmak İstediğinizden Emin misiniz ...",
                          ApplicationName & ": Seviye Değiştirme İşlemi Başarıyla Tamamlandı ..."}, Mesajlar(frm))
            Dim Durum = Function() String.Join(" ", Seviyeler("STKFIS", "STKFIS"), Seviyeler("MUHFIS", "MUHFIS"), Seviyeler("KASAFIS", "KASFIS"), Seviyeler("CARFIS", "CARFIS"))
            ' CARFIS stays 0,0 because Cari Fişi was not checked.
            Assert.Equal("3,0,1 3,3,0 0,1 0,0", Durum())
            Dim g = frm.GridControl1
            ' The two Muhasebe Fişi documents of 05-2026 now show level 3 under its name from the
            ' level list.
            Assert.Contains("Muhasebe Fişi|05-2026|KAPALI DÖNEM|2", Enumerable.Range(0, Izgara(g).Rows.Count).Select(Function(i) Satir(g, i, "MODUL", "DONEM", "SEVNO", "SAYI")))
            frm.txtSeviyeNo.Text = "2"
            ' Cancel on the confirmation leaves a single message, and the levels stay as they were
            ' although level 2 was entered.
            Assert.Single(Mesajlar(frm, DialogResult.Cancel))
            Assert.Equal("3,0,1 3,3,0 0,1 0,0", Durum())
        End Using
    End Sub

    <Fact>
    Public Sub IzgaraSatiri_CiftTiklaninca_SaydigiFisleriListeler()
        Using frm = Ac(sirket:="SIRKET01")
            Dim v = frm.GridView1, Toplam = 0
            For sira = 0 To Izgara(frm.GridControl1).Rows.Count - 1
                v.FocusedRowHandle = sira
                Dim Liste As DataTable = Nothing
                ' Each double-click opens FrmFisList modally; its DataTable is taken before the
                ' form is closed.
                Modal(Sub() Olay(frm.GridControl1, "OnDoubleClick", EventArgs.Empty),
                      Sub(f)
                          Liste = DirectCast(DirectCast(f, FrmFisList).GridControl1.DataSource, DataTable)
                          f.Close()
                      End Sub)
                Assert.Equal(CInt(v.GetFocusedRowCellValue("SAYI")), Liste.Rows.Count)
                Toplam += Liste.Rows.Count
                For Each r As DataRow In Liste.Rows
                    ' Column 1 of a listed document is its date and column 2 its level, which must
                    ' match the month, year and level of the grid line.
                    Assert.Equal(v.GetFocusedRowCellValue("AY") & "-" & v.GetFocusedRowCellValue("YIL") & "-" & v.GetFocusedRowCellValue("SEVNO"),
                                 CDate(r(1)).Month & "-" & CDate(r(1)).Year & "-" & r(2))
                Next
            Next
            ' Summed over every line, the lists hold the same 20 documents the footer counts.
            Assert.Equal(20, Toplam)
        End Using
    End Sub

    <Fact>
    Public Sub Degistir_ModulYaDaDonemYoksa_UyarirVeYazmaz()
        Using frm = Ac(sirket:="SIRKET02")
            Hazirla(frm, New Date(2026, 6, 1), "2")
            ' With no module checked only the warning appears, without a confirmation.
            Assert.Equal({ApplicationName & ": Lütfen Değişiklik Yapılacak Fiş Seçimi Yapınız ..."}, Mesajlar(frm))
            Hazirla(frm, Nothing, "2", "Banka Fişi")
            ' A Nothing period gives its own warning although a module is checked.
            Assert.Equal({ApplicationName & ": Lütfen Dönem Belirtiniz ..."}, Mesajlar(frm))
        End Using
    End Sub

    <Fact>
    Public Sub Degistir_SeviyeBossa_SifirYazar()
        Using frm = Ac(sirket:="SIRKET02")
            Hazirla(frm, New Date(2026, 6, 1), "", "Fatura")
            Mesajlar(frm)
            ' An empty level is written as 0 on both FATFIS documents.
            Assert.Equal("0,0", Seviyeler("FATFIS", "FATFIS"))
        End Using
    End Sub

    <Fact>
    Public Sub Degistir_TablosuOlmayanModulde_HataGosterirHicbiriniDegistirmez()
        ' The form is opened between the two updates, so it is built while MdlIrsaliye is 1, and
        ' the shared flag is set back to 0 before the button is pressed.
        Deger("UPDATE ZALSAMASTER..CONFIG SET MdlIrsaliye=1")
        Islemler.VeritabaniBaglan(Sunucu.Baglanti, "ZALSAMASTER")
        Using frm = Ac(sirket:="SIRKET02")
            Deger("UPDATE ZALSAMASTER..CONFIG SET MdlIrsaliye=0")
            Islemler.VeritabaniBaglan(Sunucu.Baglanti, "ZALSAMASTER")
            Hazirla(frm, New Date(2026, 5, 1), "2", "Çek/Senet Fişi", "İrsaliye")
            Dim m = Mesajlar(frm)
            Assert.Equal(2, m.Count)
            ' The second message carries the server's syntax error instead of the success report.
            Assert.Matches("^" & ApplicationName & ": .*syntax error", m(1))
            ' Çek/Senet Fişi documents keep 0,1 although that module was checked and its table
            ' exists.
            Assert.Equal("0,1", Seviyeler("CSNFIS", "CSNFIS"))
        End Using
    End Sub
End Class
