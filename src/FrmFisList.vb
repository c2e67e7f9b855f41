Imports ObredexCommon.Obredex
Imports System.Data.SqlClient

''' <summary>
''' This form lists the documents behind one line of FrmSeviye's grid: the documents of one
''' module in one company database, dated in one month and year, at one level.
''' </summary>
Public Class FrmFisList
    Dim Baglan As New SqlConnection(ObredexCommon.Islemler.Command.Connection.ConnectionString)
    Dim Msg As New ObredexCommon.Obredex.Editors.Messages(ObredexCommon.Islemler.ApplicationName)

    Public Sub New(_mdl As Integer, _sirket As String, Ay As Integer, Yil As Integer, Seviye As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Liste(_mdl, _sirket, Ay, Yil, Seviye)
    End Sub

    Sub Liste(_mdl As Enums.Moduller, _sirket As String, Ay As Integer, Yil As Integer, Seviye As Integer)
        Try
            ' The table and its column prefix per module, as in FrmSeviye.SeviyeDegistir: the date
            ' column is prefix & "TAR" and the level column prefix & "SEVNO".
            Dim TblName As String = ""
            Dim FisOnek As String = ""
            Select Case _mdl
                Case Enums.Moduller.StokYonetimi
                    TblName = "STKFIS"
                    FisOnek = "STKFIS"
                Case Enums.Moduller.CariHesap
                    TblName = "CARFIS"
                    FisOnek = "CARFIS"
                Case Enums.Moduller.Fatura
                    TblName = "FATFIS"
                    FisOnek = "FATFIS"
                Case Enums.Moduller.Muhasebe
                    TblName = "MUHFIS"
                    FisOnek = "MUHFIS"
                Case Enums.Moduller.Kasa
                    TblName = "KASAFIS"
                    FisOnek = "KASFIS"
                Case Enums.Moduller.Banka
                    TblName = "BANKAFIS"
                    FisOnek = "BANFIS"
                Case Enums.Moduller.CekSenet
                    TblName = "CSNFIS"
                    FisOnek = "CSNFIS"
            End Select
            Dim CMD As New SqlCommand
            CMD.Connection = Baglan
            CMD.CommandText = "SELECT * FROM [" & _sirket.Trim.Replace("]", "]]") & "].." & TblName & " WITH(NOLOCK)" & vbCrLf &
            "WHERE MONTH(" & FisOnek & "TAR)=@Ay AND YEAR(" & FisOnek & "TAR)=@Yil AND " & FisOnek & "SEVNO=@Seviye"
            CMD.Parameters.AddWithValue("@Ay", Ay)
            CMD.Parameters.AddWithValue("@Yil", Yil)
            CMD.Parameters.AddWithValue("@Seviye", Seviye)
            Dim da As New SqlDataAdapter(CMD)
            Dim Dt As New DataTable
            da.Fill(Dt)
            GridControl1.DataSource = Dt
            GridView1.BestFitColumns()
        Catch ex As Exception
            Msg.Hata(ex)
        End Try
    End Sub
End Class
