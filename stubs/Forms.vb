' Stand-ins for the shared library's small forms: the splash screen, About, registration and the
' date dialog that cGetDate shows. Each is built in code with the controls its callers need.
Imports System.Text
Imports LibSpacejockWin.Globals

Namespace LibSpacejockWin

    Public Class frmSplash
        Inherits Form

        Public lblStatus As New Label With {.Dock = DockStyle.Bottom, .TextAlign = ContentAlignment.MiddleCenter}

        Public Sub New(Image As Image)
            FormBorderStyle = FormBorderStyle.None
            StartPosition = FormStartPosition.CenterScreen
            ShowInTaskbar = False
            ClientSize = New Size(400, 240)
            Controls.Add(New PictureBox With {.Image = Image, .Dock = DockStyle.Fill, .SizeMode = PictureBoxSizeMode.Zoom})
            Controls.Add(lblStatus)
        End Sub
    End Class

    ''' <summary>
    ''' A dialog with OK and Cancel buttons under the controls that the caller adds.
    ''' </summary>
    Public Class frmDialogBase
        Inherits Form

        Protected ReadOnly Panel As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown, .Padding = New Padding(8)}
        Protected ReadOnly cmdOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
        Protected ReadOnly cmdCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}

        Public Sub New(Title As String)
            Text = Title
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            MaximizeBox = False
            MinimizeBox = False
            ClientSize = New Size(320, 200)
            AcceptButton = cmdOK
            CancelButton = cmdCancel
            Dim Buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
            Buttons.Controls.AddRange(New Control() {cmdCancel, cmdOK})
            Controls.Add(Panel)
            Controls.Add(Buttons)
        End Sub

        Protected Function AddLabel(Caption As String) As Label
            AddLabel = New Label With {.Text = Caption, .AutoSize = True}
            Panel.Controls.Add(AddLabel)
        End Function
    End Class

    Friend Class frmGetDate
        Inherits frmDialogBase

        Public ReadOnly Picker As New DateTimePicker With {.Format = DateTimePickerFormat.Short, .Width = 200}

        Public Sub New(Prompt As String, Start As Date)
            MyBase.New(Prompt)
            AddLabel(Prompt)
            If Start >= Picker.MinDate AndAlso Start <= Picker.MaxDate Then Picker.Value = Start
            Panel.Controls.Add(Picker)
        End Sub
    End Class

    ''' <summary>
    ''' The program's name and version, taken from the program's own assembly.
    ''' </summary>
    Public Class frmAbout
        Inherits frmDialogBase

        Private ReadOnly lblDonate As Label

        Public Sub New()
            MyBase.New("About " & Application.ProductName)
            cmdCancel.Visible = False
            AddLabel(Application.ProductName & " version " & Application.ProductVersion)
            AddLabel(Application.CompanyName)
            lblDonate = AddLabel("Donations keep " & Application.ProductName & " going.")
        End Sub

        Public Sub HideDonate()
            lblDonate.Visible = False
        End Sub
    End Class

    ''' <summary>
    ''' Takes a name and serial; OK stores them, wrapped, under RegName and RegSer in the settings.
    ''' </summary>
    Public Class frmReg
        Inherits frmDialogBase

        Private ReadOnly txtName As New TextBox With {.Width = 280}
        Private ReadOnly txtSerial As New TextBox With {.Width = 280}

        Public Sub New(ProductCode As String, ProgName As String)
            MyBase.New("Register " & ProgName)
            AddLabel("Name:")
            Panel.Controls.Add(txtName)
            AddLabel("Serial (" & ProductCode & "):")
            Panel.Controls.Add(txtSerial)
            AddHandler cmdOK.Click, AddressOf cmdOK_Click
        End Sub

        Private Sub cmdOK_Click(sender As Object, e As EventArgs)
            cSettings.sSet("RegName", Convert.ToBase64String(Encoding.UTF8.GetBytes(txtName.Text.Trim)))
            cSettings.sSet("RegSer", Convert.ToBase64String(Encoding.UTF8.GetBytes(txtSerial.Text.Trim)))
        End Sub
    End Class

End Namespace
