Imports System.IO

''' <summary>
''' Checks the update location for a newer version of the program. The location names a file
''' (a path, relative to the program folder, or a URI) whose first line is the latest version and
''' whose second line, if any, is where that version is downloaded from.
''' </summary>
Public Class AppUpdater

    Public Event [Error](ByVal sender As Object, ByVal message As String)
    Public Event ExitToInstall(ByVal sender As Object)

    Private _installingUpdates As Boolean

    Public ReadOnly Property InstallingUpdates() As Boolean
        Get
            Return _installingUpdates
        End Get
    End Property

    ''' <summary>
    ''' Compares the running version with the latest one. Unless bSilent, a newer version is
    ''' offered and the answer Yes opens its download and asks the program to exit; with
    ''' bShowUpToDate the user is also told when there is nothing newer. Returns True when a newer
    ''' version is available.
    ''' </summary>
    Public Function CheckForUpdates(ByVal iMajor As Integer, ByVal iMinor As Integer, ByVal iBuild As Integer, ByVal iRevision As Integer, _
                                    ByVal sLocation As String, ByVal bSilent As Boolean, ByVal bShowUpToDate As Boolean, ByVal oOwner As Object) As Boolean
        Dim asLines() As String
        Dim oLatest As Version
        Dim oCurrent As New Version(iMajor, iMinor, Math.Max(iBuild, 0), Math.Max(iRevision, 0))

        Try
            asLines = ReadLocation(sLocation).Split(New Char() {ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            oLatest = New Version(asLines(0).Trim())
        Catch ex As Exception
            RaiseEvent Error(Me, "Update check failed: " & ex.Message)
            Return False
        End Try

        If oLatest > oCurrent Then
            If Not bSilent Then
                If MsgBox("Version " & oLatest.ToString() & " is available (this is " & oCurrent.ToString() & "). Get it now?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                    _installingUpdates = True
                    Try
                        If asLines.Length > 1 Then Process.Start(asLines(1).Trim())
                    Catch ex As Exception
                        RaiseEvent Error(Me, ex.Message)
                    End Try
                    RaiseEvent ExitToInstall(Me)
                End If
            End If
            Return True
        End If

        If bShowUpToDate Then MsgBox("Version " & oCurrent.ToString() & " is the latest version.", MsgBoxStyle.Information)
        Return False
    End Function

    Private Function ReadLocation(ByVal sLocation As String) As String
        Dim oUri As Uri = Nothing
        If Uri.TryCreate(sLocation, UriKind.Absolute, oUri) AndAlso Not oUri.IsFile Then
            Using oClient As New System.Net.WebClient()
                Return oClient.DownloadString(oUri)
            End Using
        End If
        Return File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, sLocation))
    End Function

End Class
