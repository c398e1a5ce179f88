' Stand-in for the shared library's helper module (LibSpacejockWin.Globals): XML text, files, the
' log, settings, dates, dialogs, web addresses and registration, with the members yLend2 calls.
Imports System.Globalization
Imports System.Reflection
Imports System.Text

Namespace LibSpacejockWin

    Public Module Globals

        ''' <summary>
        ''' The program's own folder under the user's application data; settings, data and the log live here.
        ''' </summary>
        Private Function DataFolder() As String
            DataFolder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), Application.ProductName)
            Directory.CreateDirectory(DataFolder)
        End Function

        ''' <summary>
        ''' Waits the given seconds while the forms keep drawing.
        ''' </summary>
        Public Sub Delay(Seconds As Double)
            Dim Until As Date = Now.AddSeconds(Seconds)
            Do While Now < Until
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            Loop
        End Sub

        Public Sub Sleep(Seconds As Double)
            Threading.Thread.Sleep(CInt(Seconds * 1000))
        End Sub

        Public Function SepChar() As String
            Return Path.DirectorySeparatorChar
        End Function

        Public Sub BusyMouse()
            Cursor.Current = Cursors.WaitCursor
        End Sub

        Public Sub NormalMouse()
            Cursor.Current = Cursors.Default
        End Sub

        Public Class cXml
            Public Shared Function EncloseString(Value As String, OpenTag As String, CloseTag As String) As String
                Return OpenTag & Security.SecurityElement.Escape(Value) & CloseTag
            End Function

            Public Shared Function EncloseDate(Value As Date, OpenTag As String, CloseTag As String) As String
                Return EncloseString(Value.ToString("s", CultureInfo.InvariantCulture), OpenTag, CloseTag)
            End Function

            ''' <summary>
            ''' The text between the first OpenTag and the CloseTag after it, or "" when either is missing.
            ''' </summary>
            Public Shared Function ExtractString(XMLData As String, OpenTag As String, CloseTag As String) As String
                Dim First As Integer = XMLData.IndexOf(OpenTag, StringComparison.OrdinalIgnoreCase)
                If First < 0 Then Return ""
                First += OpenTag.Length
                Dim Last As Integer = XMLData.IndexOf(CloseTag, First, StringComparison.OrdinalIgnoreCase)
                If Last < 0 Then Return ""
                Return Net.WebUtility.HtmlDecode(XMLData.Substring(First, Last - First))
            End Function

            Public Shared Function ExtractDate(XMLData As String, OpenTag As String, CloseTag As String) As Date
                Dim Value As Date
                Date.TryParse(ExtractString(XMLData, OpenTag, CloseTag), CultureInfo.InvariantCulture, DateTimeStyles.None, Value)
                Return Value
            End Function

            ''' <summary>
            ''' Splits the group between GroupOpen and GroupClose into fragments, each ending with ItemClose.
            ''' </summary>
            Public Shared Sub ExtractXMLArray(XMLData As String, GroupOpen As String, GroupClose As String, ItemClose As String, ByRef Fragments() As String)
                Dim First As Integer = XMLData.IndexOf(GroupOpen, StringComparison.OrdinalIgnoreCase)
                Dim Last As Integer = XMLData.LastIndexOf(GroupClose, StringComparison.OrdinalIgnoreCase)
                If First < 0 OrElse Last < First Then
                    Fragments = New String() {}
                    Return
                End If
                First += GroupOpen.Length
                Fragments = XMLData.Substring(First, Last - First).Split(New String() {ItemClose}, StringSplitOptions.None)
                For lp As Integer = 0 To Fragments.Length - 2
                    Fragments(lp) &= ItemClose
                Next
            End Sub
        End Class

        Public Class cFile
            ''' <summary>
            ''' Reads the file as text, UTF-8 unless a byte order mark names another; False when it can't be read.
            ''' </summary>
            Public Shared Function LoadTextFile(Filename As String, ByRef Contents As String, LogErrors As Boolean) As Boolean
                Try
                    Contents = File.ReadAllText(Filename, Encoding.UTF8)
                    Return True
                Catch ex As Exception
                    If LogErrors Then cLog.AddAction(ex, MethodBase.GetCurrentMethod)
                    Return False
                End Try
            End Function

            ''' <summary>
            ''' As LoadTextFile, but a missing file is no error: it gives "".
            ''' </summary>
            Public Shared Function ReadTextAuto(Filename As String, ByRef Contents As String, LogErrors As Boolean) As Boolean
                Contents = ""
                If Not File.Exists(Filename) Then Return False
                Return LoadTextFile(Filename, Contents, LogErrors)
            End Function

            Public Shared Function WriteTextFile(Filename As String, Contents As String, LogErrors As Boolean) As Boolean
                Try
                    File.WriteAllText(Filename, Contents, Encoding.UTF8)
                    Return True
                Catch ex As Exception
                    If LogErrors Then cLog.AddAction(ex, MethodBase.GetCurrentMethod)
                    Return False
                End Try
            End Function

            Public Shared Function PathOnly(Filename As String) As String
                Return Path.GetDirectoryName(Filename)
            End Function

            ''' <summary>
            ''' Opens a file or address with the program the desktop gives it.
            ''' </summary>
            Public Shared Sub RunFile(Filename As String)
                Try
                    Try
                        Process.Start(Filename)
                    Catch ex As ComponentModel.Win32Exception
                        ' Mono's shell execute opens no documents or addresses; the desktop's xdg-open does.
                        Process.Start("xdg-open", """" & Filename & """")
                    End Try
                Catch ex As Exception
                    cLog.AddAction(ex, MethodBase.GetCurrentMethod)
                End Try
            End Sub
        End Class

        ''' <summary>
        ''' LogEvent writes at once; AddAction keeps its line until WriteActionsToLog.
        ''' </summary>
        Public Class cLog
            Private Shared ReadOnly Actions As New List(Of String)

            Public Shared Function CurrentLogFilename() As String
                Return Path.Combine(DataFolder(), Application.ProductName & ".log")
            End Function

            ''' <summary>
            ''' NewRun puts a rule above the line, marking where a run of the program starts.
            ''' </summary>
            Public Shared Sub LogEvent(Message As String, Optional NewRun As Boolean = False)
                File.AppendAllText(CurrentLogFilename, If(NewRun, New String("-"c, 40) & vbCrLf, "") & Now.ToString("s") & " " & Message & vbCrLf)
            End Sub

            Public Shared Sub AddAction(Message As String, Optional Method As MethodBase = Nothing)
                If Method IsNot Nothing Then Message = Method.DeclaringType.Name & "." & Method.Name & ": " & Message
                SyncLock Actions
                    Actions.Add(Now.ToString("s") & " " & Message)
                End SyncLock
            End Sub

            Public Shared Sub AddAction(ex As Exception, Method As MethodBase)
                AddAction(ex.Message, Method)
            End Sub

            Public Shared Sub WriteActionsToLog()
                SyncLock Actions
                    File.AppendAllLines(CurrentLogFilename, Actions)
                    Actions.Clear()
                End SyncLock
            End Sub
        End Class

        ''' <summary>
        ''' Settings kept as Key=Value lines in one file.
        ''' </summary>
        Public Class cSettings
            Private Shared ReadOnly Values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

            Public Shared Sub LoadSettings(Filename As String)
                Values.Clear()
                If Not File.Exists(Filename) Then Return
                For Each Line As String In File.ReadAllLines(Filename, Encoding.UTF8)
                    Dim Parts() As String = Line.Split(New Char() {"="c}, 2)
                    If Parts.Length = 2 Then Values(Parts(0)) = Parts(1)
                Next
            End Sub

            Public Shared Sub SaveSettings(Filename As String)
                File.WriteAllLines(Filename, Values.Select(Function(kv) kv.Key & "=" & kv.Value), Encoding.UTF8)
            End Sub

            Public Shared Function sGet(Key As String, DefaultValue As String) As String
                Dim Value As String = Nothing
                If Values.TryGetValue(Key, Value) Then Return Value
                Return DefaultValue
            End Function

            Friend Shared Sub sSet(Key As String, Value As String)
                Values(Key) = Value
            End Sub
        End Class

        ''' <summary>
        ''' Where the settings file lives, and the sizes of windows and list columns kept in it.
        ''' </summary>
        Public Class cSettingsW
            Public Shared Function AutoSettingsFile(Filename As String) As String
                Return Path.Combine(DataFolder(), Filename)
            End Function

            Public Shared Sub ReadWindowSettings(Name As String, Form As Form, RestorePosition As Boolean)
                Dim Width As Integer = CInt(cSettings.sGet(Name & ".Width", CStr(Form.Width)))
                Dim Height As Integer = CInt(cSettings.sGet(Name & ".Height", CStr(Form.Height)))
                Form.Size = New Size(Width, Height)
                If RestorePosition AndAlso cSettings.sGet(Name & ".Left", "") <> "" Then
                    Form.StartPosition = FormStartPosition.Manual
                    Form.Location = New Point(CInt(cSettings.sGet(Name & ".Left", "0")), CInt(cSettings.sGet(Name & ".Top", "0")))
                End If
            End Sub

            Public Shared Sub StoreWindowSettings(Name As String, Form As Form)
                If Form.WindowState <> FormWindowState.Normal Then Return
                cSettings.sSet(Name & ".Left", CStr(Form.Left))
                cSettings.sSet(Name & ".Top", CStr(Form.Top))
                cSettings.sSet(Name & ".Width", CStr(Form.Width))
                cSettings.sSet(Name & ".Height", CStr(Form.Height))
            End Sub

            Public Shared Sub ReadColumnSettings(Name As String, List As ListView)
                For Each Column As ColumnHeader In List.Columns
                    Column.Width = CInt(cSettings.sGet(Name & ".Column" & Column.Index, CStr(Column.Width)))
                Next
            End Sub

            Public Shared Sub StoreColumnSettings(Name As String, List As ListView)
                For Each Column As ColumnHeader In List.Columns
                    cSettings.sSet(Name & ".Column" & Column.Index, CStr(Column.Width))
                Next
            End Sub
        End Class

        Public Class cDateSubs
            ''' <summary>
            ''' The date in the user's short date format, which DateValue reads back.
            ''' </summary>
            Public Shared Function ShortFormatDate(Value As Date) As String
                Return Value.ToShortDateString
            End Function
        End Class

        Public Class cGetDate
            ''' <summary>
            ''' Asks for a date; Cancel gives the date whose OA value is 0.
            ''' </summary>
            Public Shared Function GetDate(Prompt As String, Start As Date) As Date
                Using Dialog As New frmGetDate(Prompt, Start)
                    If Dialog.ShowDialog() = DialogResult.OK Then Return Dialog.Picker.Value.Date
                End Using
                Return Date.FromOADate(0)
            End Function
        End Class

        Public Class cFileSel
            ''' <summary>
            ''' An open-file dialog; "" when cancelled.
            ''' </summary>
            Public Shared Function AskForFilename(Title As String, Folder As String, Pattern As String) As String
                Using Dialog As New OpenFileDialog With {.Title = Title, .InitialDirectory = Folder, .Filter = Pattern & "|" & Pattern}
                    If Dialog.ShowDialog() = DialogResult.OK Then Return Dialog.FileName
                End Using
                Return ""
            End Function
        End Class

        Public Class cSpecialFolders
            Public Shared Function MyDocsFolder() As String
                Return Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            End Function
        End Class

        ''' <summary>
        ''' Addresses on the program's web site, whose root is the WebSite setting of the settings file, or
        ''' else of the program's .config file.
        ''' </summary>
        Public Class cWWW
            Private Shared Function Site() As String
                Return cSettings.sGet("WebSite", If(Configuration.ConfigurationManager.AppSettings("WebSite"), ""))
            End Function

            Public Shared Function GenVersionLink(ProgName As String, Beta As Boolean) As String
                Return Site() & ProgName & If(Beta, "Beta", "") & "Version.txt"
            End Function

            Public Shared Function GenDetailsLink(ProgName As String, Beta As Boolean) As String
                Return Site() & ProgName & If(Beta, "Beta", "") & "Details.txt"
            End Function

            Public Shared Sub VisitSpacejockCom(Page As String)
                cFile.RunFile(Site() & Page)
            End Sub
        End Class

        Public Class cDecrypt
            ''' <summary>
            ''' Reads back a value as frmReg wraps it for the settings file.
            ''' </summary>
            Public Shared Function DecryptWithUnwrapW(Value As String) As String
                Return Encoding.UTF8.GetString(Convert.FromBase64String(Value))
            End Function
        End Class

        ''' <summary>
        ''' The licence check. This stand-in can't check a licence, so it refuses every one.
        ''' </summary>
        Public Class cReg
            Public Shared Function PassedReg(ProductCode As String, RegName As String, RegSerial As String) As Boolean
                Return False
            End Function
        End Class

    End Module

End Namespace
