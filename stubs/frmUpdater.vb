' Stand-in for the shared library's update checker (LibSpacejockWin.frmUpdater): reads the newest
' version from the program's web site, tells the program through its events, and fetches the
' installer when the user takes it.
Imports System.Net
Imports LibSpacejockWin.Globals

Namespace LibSpacejockWin

    Public Class frmUpdater
        Inherits frmDialogBase

        Public Event NewVersionAvailable(VersionString As String)
        Public Event Status(Message As String)
        Public Event Finished()
        Public Event InstallFile(SaveToFolder As String, UpdateFilename As String)

        ''' <summary>
        ''' Days between automatic checks.
        ''' </summary>
        Private Const CheckDays As Integer = 7
        Private ReadOnly AlwaysCheck As Boolean
        Private ReadOnly lblMessage As Label
        Private ReadOnly txtDetails As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Size = New Size(440, 200)}

        ''' <summary>
        ''' AlwaysCheck makes DoCheckNow true on every start.
        ''' </summary>
        Public Sub New(AlwaysCheck As Boolean)
            MyBase.New("Check for update")
            Me.AlwaysCheck = AlwaysCheck
            ClientSize = New Size(470, 300)
            lblMessage = AddLabel("")
            Panel.Controls.Add(txtDetails)
            cmdOK.Text = "Install"
            cmdCancel.Text = "Close"
        End Sub

        ''' <summary>
        ''' The user's NoAutoCheck setting turns the automatic check off.
        ''' </summary>
        Public ReadOnly Property NoAutoCheck As Boolean
            Get
                Return CBool(cSettings.sGet("NoAutoCheck", "False"))
            End Get
        End Property

        ''' <summary>
        ''' True when no check has been made in the last CheckDays days.
        ''' </summary>
        Public ReadOnly Property DoCheckNow As Boolean
            Get
                Dim LastCheck As Date
                If AlwaysCheck OrElse Not Date.TryParse(cSettings.sGet("LastUpdateCheck", ""), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, LastCheck) Then Return True
                Return Today.Subtract(LastCheck).TotalDays >= CheckDays
            End Get
        End Property

        ''' <summary>
        ''' Compares the site's version with CurrentVersion. SuppressForm keeps the form hidden, so only
        ''' the events tell of the result.
        ''' </summary>
        Public Sub CheckForUpdate(SuppressForm As Boolean, VersionLink As String, DetailsLink As String, UpdateFilename As String, SaveToFolder As String, CurrentVersion As String, ProductName As String)
            Dim Web As New WebClient With {.Encoding = System.Text.Encoding.UTF8}
            Dim Message As String
            Dim Newer As Boolean = False
            RaiseEvent Status("Checking for updates")
            txtDetails.Text = ""
            Try
                Dim SiteVersion As String = Web.DownloadString(VersionLink).Trim
                cSettings.sSet("LastUpdateCheck", Today.ToString("s", Globalization.CultureInfo.InvariantCulture))
                Newer = New Version(SiteVersion) > New Version(CurrentVersion)
                If Newer Then
                    RaiseEvent NewVersionAvailable(SiteVersion)
                    Message = ProductName & " " & SiteVersion & " is available (you have " & CurrentVersion & ")."
                    If Not SuppressForm Then txtDetails.Text = Web.DownloadString(DetailsLink)
                Else
                    Message = ProductName & " " & CurrentVersion & " is the newest version."
                    RaiseEvent Status(Message)
                End If
            Catch ex As Exception
                Message = "Unable to check for updates: " & ex.Message
                RaiseEvent Status(Message)
            End Try

            If Not SuppressForm Then
                lblMessage.Text = Message
                cmdOK.Visible = Newer
                If ShowDialog() = DialogResult.OK Then
                    Try
                        RaiseEvent Status("Downloading " & UpdateFilename)
                        Web.DownloadFile(New Uri(New Uri(VersionLink), UpdateFilename), Path.Combine(SaveToFolder, UpdateFilename))
                        RaiseEvent InstallFile(SaveToFolder, UpdateFilename)
                        RaiseEvent Status("The update will be installed when you exit")
                    Catch ex As Exception
                        RaiseEvent Status("Unable to download the update: " & ex.Message)
                    End Try
                End If
            End If
            RaiseEvent Finished()
        End Sub
    End Class

End Namespace
