''' <summary>
''' The program's shared state: its connection, its name, the master database's name, the
''' installation's settings and the user table.
''' </summary>
Public Module Islemler
    Public Command As New SqlCommand
    Public ApplicationName As String = "ZalsaLix"
    Public MasterName As String = ""
    Public Config As New List(Of Ayarlar)
    Public DtKullanicilar As New DataTable

    ''' <summary>
    ''' The start calls this before any form is made: it sets the connection and the master
    ''' database's name and loads Config from the master database's CONFIG table.
    ''' </summary>
    Public Sub VeritabaniBaglan(_baglanti As String, _master As String)
        Command.Connection = New SqlConnection(_baglanti)
        MasterName = _master
        Command.CommandText = "select * from " & MasterName & "..CONFIG WITH(NOLOCK)"
        Dim Dt As New DataTable
        Dim da As New SqlDataAdapter(Command)
        da.Fill(Dt)
        Config.Clear()
        For Each r As DataRow In Dt.Rows
            Config.Add(New Ayarlar With {
                       .MdlUrun = CBool(r("MdlUrun")), .MdlCari = CBool(r("MdlCari")),
                       .MdlFatura = CBool(r("MdlFatura")), .MdlMuhasebe = CBool(r("MdlMuhasebe")),
                       .MdlFinansCekSenet = CBool(r("MdlFinansCekSenet")), .MdlFinansKasa = CBool(r("MdlFinansKasa")),
                       .MdlFinansBanka = CBool(r("MdlFinansBanka")), .MdlIrsaliye = CBool(r("MdlIrsaliye")),
                       .MdlSiparis = CBool(r("MdlSiparis")), .MdlSatinAlmaSiparis = CBool(r("MdlSatinAlmaSiparis"))})
        Next
    End Sub
End Module

''' <summary>
''' One row of the master database's CONFIG table: which modules this installation has.
''' </summary>
Public Class Ayarlar
    Public MdlUrun As Boolean
    Public MdlCari As Boolean
    Public MdlFatura As Boolean
    Public MdlMuhasebe As Boolean
    Public MdlFinansCekSenet As Boolean
    Public MdlFinansKasa As Boolean
    Public MdlFinansBanka As Boolean
    Public MdlIrsaliye As Boolean
    Public MdlSiparis As Boolean
    Public MdlSatinAlmaSiparis As Boolean
End Class
