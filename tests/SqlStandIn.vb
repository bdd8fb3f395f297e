' Test helper for every test that needs the database: starts the SQL Server stand-in
' (stubs/SqlServer, built into <repo>/bin/SqlServer/ by the solution build) on a free port of
' 127.0.0.1 with a fresh data folder, and gives the connection string the program's way.
'
'   Using db As New SqlStandIn()              ' catalog JiTuanGuanKong made from
'       Dim conn As New SqlConnection(db.ConnectionString)   ' 001_part/src/db/JiTuanGuanKong.sql
'       ...
'   End Using                                 ' stops the stand-in, deletes the folder
'
' Login: user sa, empty password. ConnectionStringFor(catalog, user, password) gives others.
' What the stand-in logs (statements it could not run) is in Log.
Imports System.Data.SqlClient
Imports System.IO

Public Class SqlStandIn
    Implements IDisposable

    Public ReadOnly Port As Integer
    Public ReadOnly DataDir As String
    Private ReadOnly proc As Process
    Private ReadOnly errors As New Text.StringBuilder

    Public Sub New()
        Dim repo As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", ".."))
        DataDir = Path.Combine(Path.GetTempPath(), "sqlstandin-" & Guid.NewGuid().ToString("N"))
        Dim psi As New ProcessStartInfo("dotnet", """" & Path.Combine(repo, "bin", "SqlServer", "SqlServer.dll") & """ --port 0 --data """ & DataDir & """")
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        psi.RedirectStandardError = True
        proc = Process.Start(psi)
        AddHandler proc.ErrorDataReceived, Sub(s, e)
                                               SyncLock errors
                                                   errors.AppendLine(e.Data)
                                               End SyncLock
                                           End Sub
        proc.BeginErrorReadLine()
        Dim line As String
        Do
            line = proc.StandardOutput.ReadLine()
        Loop Until line Is Nothing OrElse line.StartsWith("listening on 127.0.0.1:")
        If line Is Nothing Then
            proc.WaitForExit(2000)
            Throw New InvalidOperationException("the SQL Server stand-in did not start: " & line & " " & Log)
        End If
        Port = Integer.Parse(line.Substring(line.LastIndexOf(":"c) + 1))
    End Sub

    Public ReadOnly Property ConnectionString As String
        Get
            Return ConnectionStringFor("JiTuanGuanKong", "sa", "")
        End Get
    End Property

    Public Function ConnectionStringFor(catalog As String, user As String, password As String) As String
        Return "data source=127.0.0.1," & Port & ";initial catalog=" & catalog & ";user id=" & user & ";password=" & password & ";"
    End Function

    Public ReadOnly Property Log As String
        Get
            SyncLock errors
                Return errors.ToString()
            End SyncLock
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        SqlConnection.ClearAllPools()
        Try
            proc.Kill()
            proc.WaitForExit(5000)
        Catch ex As InvalidOperationException
        End Try
        Try
            Directory.Delete(DataDir, True)
        Catch ex As IOException
        End Try
    End Sub
End Class
