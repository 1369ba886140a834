Imports System.IO
Imports System.Net

Public Class Updater
    Private Declare Ansi Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    'Windows API Function zum Schreiben von INI Files
    Private Declare Ansi Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

#Region "INI_Read/Write"

    Public Function INI_ReadValueFromFile(ByVal strSection As String, ByVal strKey As String, ByVal strDefault As String, ByVal strFile As String) As String
        Dim strTemp As String
        Dim lLength As Integer
        strTemp = Space$(1024)
        lLength = GetPrivateProfileString(strSection, strKey, strDefault, strTemp, strTemp.Length, strFile)
        ' GetPrivateProfileString returns the number of characters copied, so the padded
        ' 1024-space buffer is cut to that length; longer values are truncated by the API to fit
        ' the buffer.
        Return (strTemp.Substring(0, lLength))
    End Function


    Public Function INI_WriteValueToFile(ByVal strSection As String, ByVal strKey As String, ByVal strValue As String, ByVal strFile As String) As Boolean
        ' The API returns nonzero on success, so this maps its result straight to True or False.
        Return (WritePrivateProfileString(strSection, strKey, strValue, strFile) <> 0)
    End Function

#End Region

    Private Sub Updater_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reads the installed version from the [version] section, key "version", of config.ini in
        ' the current working directory; a missing file or key yields an empty string.
        Dim localversion As String = INI_ReadValueFromFile("version", "version", "", ".\config.ini")
        lblYourVersion.Text = "Your Version: " & localversion

        Try
            'Get Current Version
            Dim WR As HttpWebRequest
            Dim WE As HttpWebResponse
            Dim SR As StreamReader
            Dim Ergebnis As String

            WR = Net.WebRequest.Create("https://update-server.example/update/current_version.txt")
            WE = WR.GetResponse
            SR = New StreamReader(WE.GetResponseStream)
            ' Trimming strips the trailing newline or spaces from the downloaded text so that the
            ' Version constructor below can parse it.
            Ergebnis = SR.ReadToEnd.Trim
            WE.Close()

            lblVersion.Text = "Current Version: " & Ergebnis

            ' Version compares each component as a number, so "1.2.10" counts as newer than
            ' "1.2.9", unlike a plain string comparison; an empty or malformed string throws here
            ' and lands in the Catch.
            If New Version(Ergebnis) = New Version(localversion) Then
                btnStartUpdate.Enabled = False And (Not lblLink.Visible)
            End If

            If New Version(Ergebnis) < New Version(localversion) Then
                btnStartUpdate.Enabled = False And (Not lblLink.Visible)
            End If

            ' Only a strictly newer server version shows the changelog link; the update button
            ' keeps its designer state.
            If New Version(Ergebnis) > New Version(localversion) Then
                lblLink.Visible = True
            End If

        Catch ex As Exception
            ' Any failure, whether network, HTTP or version parsing, leaves the update disabled
            ' and shows the error label.
            btnStartUpdate.Enabled = False
            lblError.Visible = True
        End Try

    End Sub

    Private Sub btnStartUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartUpdate.Click
        Dim Processes() As Process
        ' CloseMainWindow asks each running instance to close through its main window; it does not
        ' kill the process or wait for it to exit.
        Processes = Process.GetProcessesByName("X-StreamLoader")
        Dim i As Integer
        For i = 0 To Processes.Count - 1
            Processes(i).CloseMainWindow()
        Next

        btnworking.Visible = True

        ' Resets a full bar so that clicking again restarts the progress from the minimum.
        If (ProgressBar1.Value = ProgressBar1.Maximum) Then
            ProgressBar1.Value = ProgressBar1.Minimum
        End If

        ' Timer1 advances the bar one step per tick and starts the download once it is full, while
        ' Fortschritt only refreshes the percentage text.
        Timer1.Start()
        Fortschritt.Start()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ProgressBar1.Increment(1)

        ' With Minimum 0 and Maximum 100, the download begins on the hundredth tick of Timer1.
        If (ProgressBar1.Value = ProgressBar1.Maximum) Then
            Timer1.Stop()
            Fortschritt.Stop()
            Label1.Text = "100%"
            ProgressBar1.Value = ProgressBar1.Maximum

            'Neue Version des XStreamLoaders holen
            Try

                ' The old executable is removed before downloading to the same path in the current
                ' working directory.
                File.Delete(System.Environment.CurrentDirectory & "\X-StreamLoader.exe")
                My.Computer.Network.DownloadFile("https://update-server.example/download/X-StreamLoader.exe", System.Environment.CurrentDirectory & "\X-StreamLoader.exe")

                btnworking.Visible = False
                btnStartUpdate.Visible = False
                btnStartProgram.Visible = True
                lblError.Visible = False
                lblUpdateDone.Visible = True

            Catch ex As Exception
                lblError.Visible = True
            End Try

        End If
    End Sub

    Private Sub Fortschritt_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fortschritt.Tick
        ' The text equals a true percentage only while the bar's range is 0 to 100.
        Label1.Text = ProgressBar1.Value & "%"
    End Sub

    Private Sub btnStartProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartProgram.Click
        Try
            Dim strPathToExe As String
            strPathToExe = System.Environment.CurrentDirectory & "\X-StreamLoader.exe"
            ' Starts the freshly downloaded executable, then closes the updater; a failure to
            ' start shows its message and keeps the form open.
            Process.Start(strPathToExe)

            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub lblLink_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblLink.LinkClicked
        Process.Start("https://update-server.example/en/changelog.html")
    End Sub
End Class
