''' <summary>
''' The start: connects through ObredexCommon with App.config's settings, then opens FrmSeviye;
''' company names given on the command line limit the company box to them.
''' </summary>
Module Program
    Sub Main(args As String())
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        ObredexCommon.Islemler.VeritabaniBaglan(Configuration.ConfigurationManager.ConnectionStrings("Baglanti").ConnectionString,
                                                Configuration.ConfigurationManager.AppSettings("MasterName"))
        Application.Run(New FrmSeviye(New List(Of String)(args)))
    End Sub
End Module
