Namespace Obredex.Enums
    ''' <summary>
    ''' The modules whose documents carry a level; the numbers are those of FrmSeviye's grid query.
    ''' </summary>
    Public Enum Moduller
        StokYonetimi = 1
        CariHesap = 2
        Fatura = 3
        Muhasebe = 4
        CekSenet = 5
        Irsaliye = 6
        Siparis = 7
        SatinAlmaSiparis = 8
        Kasa = 38
        Banka = 39
    End Enum
End Namespace

Namespace Obredex.Editors
    ''' <summary>
    ''' Message boxes under the caption given: errors, warnings (flag True), information (flag
    ''' False) and OK/Cancel questions.
    ''' </summary>
    Public Class Messages
        Dim Baslik As String
        Public Sub New(_baslik As String)
            Baslik = _baslik
        End Sub

        Public Sub Hata(ex As Exception)
            MessageBox.Show(ex.Message, Baslik, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub

        Public Sub Mesaj(_mesaj As String, _uyari As Boolean)
            MessageBox.Show(_mesaj, Baslik, MessageBoxButtons.OK, Ikon(_uyari))
        End Sub

        Public Function Sor(_soru As String, _uyari As Boolean) As DialogResult
            Return MessageBox.Show(_soru, Baslik, MessageBoxButtons.OKCancel, Ikon(_uyari))
        End Function

        Private Function Ikon(_uyari As Boolean) As MessageBoxIcon
            Return If(_uyari, MessageBoxIcon.Warning, MessageBoxIcon.Information)
        End Function
    End Class
End Namespace
