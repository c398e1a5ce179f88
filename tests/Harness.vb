Imports System.Reflection
Imports yLend2

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts frmMain as the program does, in a settings folder of the test's own.
''' </summary>
Friend Module Harness

    ''' <summary>
    ''' Points the user's config folder at a new, empty one and returns the folder the program keeps its files in.
    ''' </summary>
    Public Function NewDataFolder(ParamArray Settings() As String) As String
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Path.GetTempPath(), "yLend2Tests", Guid.NewGuid.ToString("N")))
        NewDataFolder = cFile.PathOnly(cSettingsW.AutoSettingsFile("yLend.ini"))
        File.WriteAllLines(Path.Combine(NewDataFolder, "yLend.ini"), Settings)
    End Function

    Public Function StartMain() As frmMain
        StartMain = New frmMain
        StartMain.Show()
    End Function

    ''' <summary>
    ''' Writes datalist.xml with a loan for each Title|LentTo|yyyy-MM-dd given.
    ''' </summary>
    Public Sub WriteLoans(Folder As String, ParamArray Loans() As String)
        Dim List As New clsItems
        For Each Loan As String In Loans
            Dim Parts() As String = Loan.Split("|"c)
            List.AddItem(New clsItem With {.Title = Parts(0), .LentTo = Parts(1), .DateLent = Date.Parse(Parts(2)), .Phone = "555 " & Parts(0)})
        Next
        Dim Data As New Text.StringBuilder
        List.WriteXML(Data)
        File.WriteAllText(Path.Combine(Folder, "datalist.xml"), Data.ToString)
    End Sub

    Public Function SavedLoans(Folder As String) As clsItems
        SavedLoans = New clsItems
        SavedLoans.CreateFromXML(File.ReadAllText(Path.Combine(Folder, "datalist.xml")))
    End Function

    ''' <summary>
    ''' The rows of the list, each as its cells joined with "|".
    ''' </summary>
    Public Function Rows(Main As frmMain) As String()
        Return Main.ListView1.Items.Cast(Of ListViewItem).Select(Function(Row) String.Join("|", Row.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(Cell) Cell.Text))).ToArray
    End Function

    ''' <summary>
    ''' Clicks a control that has no PerformClick, as a mouse click would.
    ''' </summary>
    Public Sub ClickOn(Target As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, {EventArgs.Empty})
    End Sub

    Public Iterator Function Find(Of T As Control)(Parent As Control) As IEnumerable(Of T)
        For Each Child As Control In Parent.Controls
            If TypeOf Child Is T Then Yield DirectCast(Child, T)
            For Each Inner As T In Find(Of T)(Child)
                Yield Inner
            Next
        Next
    End Function

    Public Function Click(Caption As String) As Action(Of Form)
        Return Sub(Dialog) Find(Of Button)(Dialog).First(Function(b) b.Text.Replace("&", "") = Caption).PerformClick()
    End Function

    ''' <summary>
    ''' Types each text into the dialog's text boxes in turn, then clicks OK.
    ''' </summary>
    Public Function Fill(ParamArray Texts() As String) As Action(Of Form)
        Return Sub(Dialog)
                   Dim Boxes = Find(Of TextBox)(Dialog).ToArray
                   For i As Integer = 0 To Texts.Length - 1
                       Boxes(i).Text = Texts(i)
                   Next
                   Click("OK")(Dialog)
               End Sub
    End Function

    ''' <summary>
    ''' Runs a command-line tool and gives what it printed.
    ''' </summary>
    Public Function Output(Tool As String, Arguments As String) As String
        Using Running As Diagnostics.Process = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo(Tool, Arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Output = Running.StandardOutput.ReadToEnd.Trim
            Running.WaitForExit()
        End Using
    End Function

    Public Function Wait(Done As Func(Of Boolean), Seconds As Integer) As Boolean
        Dim Until As Date = Now.AddSeconds(Seconds)
        Do Until Done() OrElse Now > Until
            Delay(0.1)
        Loop
        Return Done()
    End Function

End Module

''' <summary>
''' Answers the modal dialogs that the program shows, in turn, and keeps what each one said: a message
''' box's text, or a dialog's title and the texts of its visible labels and text boxes.
''' </summary>
Friend Class Dialogs
    Implements IDisposable

    Public ReadOnly Shown As New List(Of String)
    Private ReadOnly Replies As Queue(Of Action(Of Form))
    Private WithEvents Poll As New Timer With {.Interval = 50, .Enabled = True}
    Private Answered As Form

    Public Sub New(ParamArray Replies() As Action(Of Form))
        Me.Replies = New Queue(Of Action(Of Form))(Replies)
    End Sub

    Private Sub Poll_Tick(sender As Object, e As EventArgs) Handles Poll.Tick
        If Answered IsNot Nothing Then Return
        Dim Dialog As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
        If Dialog Is Nothing OrElse Replies.Count = 0 Then Return
        Answered = Dialog
        AddHandler Dialog.FormClosed, Sub() Answered = Nothing
        Dim Message As FieldInfo = Dialog.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If Message IsNot Nothing Then
            Shown.Add(CStr(Message.GetValue(Dialog)))
        Else
            Shown.Add(Dialog.Text & vbLf & String.Join(vbLf, Find(Of Control)(Dialog).Where(Function(c) c.Visible AndAlso (TypeOf c Is Label OrElse TypeOf c Is TextBox)).Select(Function(c) c.Text)))
        End If
        Replies.Dequeue()(Dialog)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Poll.Dispose()
    End Sub
End Class
