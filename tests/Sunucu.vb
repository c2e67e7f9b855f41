Imports System.IO
Imports System.Net

''' <summary>
''' Starts the SQL Server stand-in once for the run, on a fresh data folder with example.sql and a
''' free port on 127.0.0.1, and connects the program to it as the start does; stops it at the end.
''' </summary>
Public Class Sunucu
    Implements IDisposable
    Public Shared Baglanti As String
    Dim Islem As Process

    Public Sub New()
        Dim Kok = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(Kok, "ZalsaLix.sln"))
            Kok = Path.GetDirectoryName(Kok.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Dim Dinleyici As New Sockets.TcpListener(IPAddress.Loopback, 0)
        Dinleyici.Start()
        Dim Port = CType(Dinleyici.LocalEndpoint, IPEndPoint).Port
        Dinleyici.Stop()
        Dim Veri = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Veri)
        Dim Stub = Path.Combine(Kok, "stubs", "SqlServer")
        Islem = Process.Start(New ProcessStartInfo("dotnet", String.Format("""{0}"" {1} ""{2}"" ""{3}""",
            Path.Combine(Stub, "bin", "Debug", "net10.0", "SqlServer.dll"), Port, Veri, Path.Combine(Stub, "example.sql"))) With
            {.UseShellExecute = False, .RedirectStandardOutput = True})
        Islem.StandardOutput.ReadLine()
        Baglanti = "Data Source=127.0.0.1," & Port & ";Initial Catalog=ZALSAMASTER;User ID=sa;Password=sa;Encrypt=False"
        ObredexCommon.Islemler.VeritabaniBaglan(Baglanti, "ZALSAMASTER")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Islem.Kill()
    End Sub
End Class
