' Main window of a loan tracker, which keeps a list of lent items (date, borrower, title, phone,
' address) in a ListView and edits them through text boxes. On load it reads settings and the XML
' data file from the settings folder, fills the list, makes a weekday-named zip backup, checks
' registration and starts a timer for the update check. Edits go from the text boxes into the
' shared cItems collection, which is written to the XML file and then redrawn by FillList.
' txtItem.Tag holds the ID of the item being edited, set by DisplayItem and cmdNew and read by
' UpdateItem. User, shutdown and Task Manager closes, and the Exit menu, all go through ExitProg,
' which saves everything and ends the process.
Imports LibSpacejockWin.Globals
Imports LibSpacejock.SJFile
Imports LibSpacejock
Imports LibSpacejockWin

Friend Class frmMain
  Inherits System.Windows.Forms.Form
  
  Private Const Modulename As String = "frmMain"
  ''' <summary>
  ''' Full path of the ini file, set in frmMain_Load and written again by ExitProg.
  ''' </summary>
  Private SETTINGS_FILE As String  'holds location for storing our settings
  ''' <summary>
  ''' Folder of the settings file. The data file, the autobackups and downloaded updates all live
  ''' here.
  ''' </summary>
  Private DATAPATH As String
  Private DATA_FILE As String
  Private WithEvents Updater As frmUpdater
  Private Const ProgName As String = "yLend2" 'name of this program
  ''' <summary>
  ''' Path of a downloaded update installer, run by ExitProg when it is not empty.
  ''' </summary>
  Private RunOnExit As String = ""
  
  ''' <summary>
  ''' Adds a blank item to cItems, then points txtItem.Tag at its new ID and lets UpdateItem copy
  ''' the text box values into it. Both checks come first, so no empty item is added when input is
  ''' missing.
  ''' </summary>
  Private Sub cmdNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNew.Click
    If txtItem.Text = "" Then
      MsgBox("Please enter a description for the item")
      Exit Sub
    End If
    If txtLentTo.Text = "" Then
      MsgBox("Please enter a name for the person you are lending to")
      Exit Sub
    End If
    Dim itm As New clsItem
    If cItems.Added(itm) Then
      txtItem.Tag = CStr(itm.ID)
      UpdateItem()
    End If
    
  End Sub
  
  Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click
    'delete an item
    Dim i As Short
    ' Counts the selected rows only to choose the wording of the confirmation, singular or plural.
    Dim cSel As Short
    For i = 0 To ListView1.Items.Count - 1
      If ListView1.Items.Item(i).Selected Then
        cSel = cSel + 1
      End If
    Next i
    If cSel = 0 Then
      MsgBox("Please select an item before trying to delete it")
      Exit Sub
    ElseIf cSel = 1 Then
      If MsgBox("This will delete the selected entry. Are you sure?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
        Exit Sub
      End If
    ElseIf cSel > 1 Then
      If MsgBox("This will delete all selected entries. Are you sure?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
        Exit Sub
      End If
    End If
    
    ' Each row's Name holds its item ID as text, as FillList sets it. Items are removed from
    ' cItems, not from the ListView, so SelectedItems stays intact during the loop.
    For Each lvi As ListViewItem In ListView1.SelectedItems
      cItems.RemoveItemByID(CInt(lvi.Name))
    Next
    
    ' The file is saved before the list is rebuilt, so the deletion is on disk even if redrawing
    ' fails.
    SaveList()
    FillList()
    
  End Sub
  
  Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
    
    Dim fSplash As New frmSplash(My.Resources.yLend2Splash)
    With fSplash
      .lblStatus.Text = "Starting up"
      .Show()
    End With
    
    cLog.LogEvent("Starting yLend", True)
    
    'find out where to store settings
    SETTINGS_FILE = cSettingsW.AutoSettingsFile("yLend.ini")
    DATAPATH = cFile.PathOnly(SETTINGS_FILE)
    
    ' Settings must be loaded before the window and column settings below can be read from them.
    cSettings.LoadSettings(SETTINGS_FILE) 'must load settings before the rest
    
    'get window size
    cSettingsW.ReadWindowSettings("Main", Me, True)
    'and column widths
    cSettingsW.ReadColumnSettings("Main", ListView1)
    
    lblDate.Text = cDateSubs.ShortFormatDate(Now)
    
    fSplash.lblStatus.Text = "Loading data"
    Application.DoEvents()
    
    ' The data file sits next to the settings file, so the location chosen by AutoSettingsFile
    ' decides where the data is kept.
    DATA_FILE = IO.Path.Combine(DATAPATH, "datalist.xml")
    LoadDB() 'load and fill the listbox
    FillList()
    
    If ListView1.Items.Count > 0 Then
      ListView1.Items(0).Selected = True
      ListView1.FocusedItem = ListView1.Items(0)
    End If
    
    'make a backup and save settings
    Dim backup As New clsBackup
    Dim collBackup As New clsCollection(Of String)
    collBackup.Add(cLog.CurrentLogFilename, Nothing, Nothing, Nothing)
    collBackup.Add(DATA_FILE, Nothing, Nothing, Nothing)
    collBackup.Add(SETTINGS_FILE, Nothing, Nothing, Nothing)
    fSplash.lblStatus.Text = "Doing autobackup"
    ' The zip name uses the abbreviated weekday from Format "ddd", for example
    ' Autobackups\Mon.zip, so the name repeats each week. It holds the log, the data file and the
    ' settings file.
    backup.BackupToZip(collBackup, IO.Path.Combine(DATAPATH, "Autobackups" & SepChar() & Format(Now, "ddd")) & ".zip")
    
    CheckReg()
    
    UpdateWindowTitle()
    
    Delay(0.5)
    fSplash.Hide()
    Application.DoEvents()
    
    ' The updater must exist before the timer fires, because TimerUpdate_Tick reads its
    ' properties.
    Updater = New frmUpdater(False)
    TimerUpdate.Enabled = True
  End Sub
  
  Private Sub frmMain_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
    ' Closing is cancelled and passed to ExitProg, which saves and then ends the process with End,
    ' so the form never finishes closing normally.
    If eventArgs.CloseReason = System.Windows.Forms.CloseReason.UserClosing Then
      eventArgs.Cancel = True
      ExitProg()
    End If
    If eventArgs.CloseReason = System.Windows.Forms.CloseReason.WindowsShutDown Or eventArgs.CloseReason = System.Windows.Forms.CloseReason.TaskManagerClosing Then
      eventArgs.Cancel = True
      ExitProg()
    End If
  End Sub
  
  Private Sub lblDate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblDate.Click
    Dim dt As Date
    ' The current label text is parsed back into a date to seed the picker, so lblDate must always
    ' hold text that DateValue can read.
    dt = cGetDate.GetDate("Enter date this item was lent", DateValue(lblDate.Text))
    ' A result whose OLE Automation value truncates to 0 is ignored, and the label keeps its old
    ' date.
    If CLng(dt.ToOADate) <> 0 Then
      lblDate.Text = cDateSubs.ShortFormatDate(dt)
    End If
    
  End Sub
  
  Public Sub mnuPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPrint.Click
    Dim pr As New clsPrint
    ' Both exits happen before BusyMouse, so the cursor is never left busy on an empty list or a
    ' cancelled dialog.
    If ListView1.Items.Count = 0 Then Exit Sub
    
    Dim s As New Text.StringBuilder
    
    If PrintDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
    
    BusyMouse()
    s.AppendLine("Loans list for " & cDateSubs.ShortFormatDate(Now))
    s.AppendLine("")
    s.AppendLine("Date" & vbTab & "Lent to" & vbTab & "Item")
    For Each li As ListViewItem In ListView1.Items
      ' Only date, borrower and item are printed, tab-separated. The phone and address columns
      ' (sub-items 3 and 4) are left out.
      s.AppendLine(cDateSubs.ShortFormatDate(li.Text) & vbTab & li.SubItems(1).Text & vbTab & li.SubItems(2).Text)
    Next
    pr.PrintText(PrintDocument1, s.ToString)
    NormalMouse()
    
  End Sub
  
  Private Sub txtItem_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtItem.Enter
    txtItem.SelectAll()
  End Sub
  
  Private Sub txtLentTo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLentTo.Enter
    txtLentTo.SelectAll()
  End Sub
  
  Private Sub SaveList()
    'save the list into a text file
    Dim sData As New System.Text.StringBuilder
    ' The file is only written when WriteXML reports success, so a failed serialisation leaves the
    ' old file in place.
    If cItems.WriteXML(sData) Then
      cFile.WriteTextFile(DATA_FILE, sData.ToString, True)
    End If
  End Sub
  
  
  Private Sub FillList()
    'fill the list view from the db
    ListView1.BeginUpdate()
    ListView1.Items.Clear()
    For Each itm As clsItem In cItems
      ' The first column uses yyyy-MM-dd because text in that form sorts in date order, so the
      ' descending sort below puts the latest loan at the top.
      With ListView1.Items.Add(Format(itm.DateLent, "yyyy-MM-dd"))
        .SubItems.Add(itm.LentTo)
        .SubItems.Add(itm.Title)
        .SubItems.Add(itm.Phone)
        .SubItems.Add(itm.Address)
        ' Name carries the ID that cmdDelete and DisplayItem use to find the item in cItems.
        .Name = CStr(itm.ID)
      End With
    Next itm
    ListView1.Sorting = Windows.Forms.SortOrder.Descending
    ListView1.Sort()
    ListView1.EndUpdate()
    ' After each rebuild the top row is selected and loaded into the edit boxes, so the edit boxes
    ' follow the first row after any save.
    If ListView1.Items.Count > 0 Then
      ListView1.Items(0).Selected = True
      DisplayItem(ListView1.Items(0))
    End If
  End Sub
  
  Private Sub DisplayItem(ByVal Item As ListViewItem)
    'put the item into the edit textboxes
    Try
      Dim id As Integer
      id = CInt(Item.Name)
      ' VB And evaluates both sides. An ID of 0 or an unknown ID leaves the text boxes unchanged.
      If id > 0 And cItems.IDUsed(id) Then
        With cItems.ItemByID(id)
          lblDate.Text = CStr(.DateLent.Date)
          txtLentTo.Text = .LentTo
          txtItem.Text = .Title
          txtPhone.Text = .Phone
          txtAddress.Text = .Address
          ' This Tag is what UpdateItem later reads to know which item to change.
          txtItem.Tag = CStr(.ID)
        End With
      End If
    Catch ex As System.Exception
      cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
    End Try
  End Sub
  
  Private Sub CheckForUpdate(ByVal SuppressForm As Boolean, ByVal Beta As Boolean)
    'do the update check thing
    Dim VersionLink As String = cWWW.GenVersionLink(ProgName, Beta)
    Dim DetailsLink As String = cWWW.GenDetailsLink(ProgName, Beta)
    Dim UpdFN As String
    ' Beta and normal checks differ only in the two links and the name of the installer file
    ' passed to the updater.
    If Beta Then UpdFN = "yLend2BetaUpd.exe" Else UpdFN = "yLend2Upd.exe"
    
    Updater.CheckForUpdate(SuppressForm, VersionLink, DetailsLink, UpdFN, DATAPATH, My.Application.Info.Version.ToString, My.Application.Info.ProductName)
    
  End Sub
  
  Private Sub Updater_NewVersionAvailable(ByVal VersionString As String) Handles Updater.NewVersionAvailable
    'show we have an update
    tssStatus.Text = VersionString & " is available. Click here for details."
  End Sub
  
  Public Sub Updater_Finished() Handles Updater.Finished
    cLog.LogEvent("Updater has finished.")
  End Sub
  
  Public Sub Updater_Status(ByVal Message As String) Handles Updater.Status
    'show the status of the update
    tssStatus.Text = Message
  End Sub
  
  Public Sub Updater_InstallFile(ByVal SaveToFolder As String, ByVal UpdateFilename As String) Handles Updater.InstallFile
    'run this on exit to do the install
    RunOnExit = IO.Path.Combine(SaveToFolder, UpdateFilename)
  End Sub
  
  Private Sub TimerUpdate_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TimerUpdate.Tick
    ' The timer is switched off at once, so the automatic check runs at most once per session.
    TimerUpdate.Enabled = False
    'should we check for updates?
    If Not Updater.NoAutoCheck Then
      If Updater.DoCheckNow Then
        CheckForUpdate(True, False)
      End If
    End If
  End Sub
  
  Private Sub ExitProg()
    ' Data is saved first, then the window and column layout is stored before the settings file is
    ' written, so the layout is saved with it.
    SaveList()
    
    'store the window size
    cSettingsW.StoreWindowSettings("Main", Me)
    'and column widths
    cSettingsW.StoreColumnSettings("Main", ListView1)
    
    cSettings.SaveSettings(SETTINGS_FILE)
    
    Hide()
    If RunOnExit <> "" Then
      ' Runs the downloaded installer and waits a few seconds before End stops this process.
      cFile.RunFile(RunOnExit)
      Sleep(3)
    End If
    End
  End Sub
  
  Public Sub mnuAbout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAbout.Click
    Dim fAbout As New frmAbout
    fAbout.HideDonate()
    fAbout.ShowDialog()
  End Sub
  
  Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
    ' FocusedItem is used, not the selection, so the boxes show the row the user last clicked.
    If Not ListView1.FocusedItem Is Nothing Then DisplayItem(ListView1.FocusedItem)
  End Sub
  
  Private Sub mnuHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHelp.Click
    
  End Sub
  
  Private Sub MainMenu1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MainMenu1.ItemClicked
    
  End Sub
  
  Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
    ExitProg()
  End Sub
  
  Private Sub CheckForUpdateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForUpdateToolStripMenuItem.Click
    
    CheckForUpdate(False, False)
    
  End Sub
  
  Private Sub tssStatus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tssStatus.Click
    CheckForUpdate(False, False)
  End Sub
  
  Private Sub YLend2HomePageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YLend2HomePageToolStripMenuItem.Click
    cWWW.VisitSpacejockCom("yLend2.html")
    
  End Sub
  
  Private Sub Frame2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Frame2.Enter
    
  End Sub
  
  Private Sub ViewLogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewLogToolStripMenuItem.Click
    cLog.WriteActionsToLog()
    cFile.RunFile(cLog.CurrentLogFilename)
  End Sub
  
  Private Sub ImportVersion1DataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportVersion1DataToolStripMenuItem.Click
    Dim fn As String = cFileSel.AskForFilename("Select your yLend version 1 data file (datalist.txt)", cSpecialFolders.MyDocsFolder, "*.txt")
    If fn <> "" Then
      If ListView1.Items.Count > 0 Then
        'ask to delete existing items
        If MsgBox("Do you want to clear current items first?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
          ' Clearing both cItems and the ListView makes the import replace the list instead of
          ' adding to it.
          cItems.Clear()
          ListView1.Items.Clear()
        End If
      End If
      Dim imp As New clsImportV1
      imp.ImportData(fn)
      ' The imported items are only redrawn here. They reach the data file at the next save, for
      ' example in ExitProg.
      FillList()
    End If
    
  End Sub
  
  Private Sub LoadDB()
    
    'load the items into the db
    Dim sData As String = ""
    ' The file is read into sData and turned into cItems. LoadDB then fills the list itself.
    cFile.ReadTextAuto(DATA_FILE, sData, True)
    cItems.CreateFromXML(sData)
    FillList()
  End Sub
  
  Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
    UpdateItem()
  End Sub
  
  Private Sub UpdateItem()
    Dim id As Integer
    ' CInt of an unset Tag gives 0, which fails the check below and shows the unknown-item
    ' message.
    id = CInt(txtItem.Tag)
    If id > 0 And cItems.IDUsed(id) Then
      With cItems.ItemByID(id)
        ' The date comes back from the label text, so any text put in lblDate must parse with
        ' DateValue.
        .DateLent = DateValue(lblDate.Text)
        .LentTo = Trim(txtLentTo.Text)
        .Title = Trim(txtItem.Text)
        .Phone = Trim(txtPhone.Text)
        .Address = Trim(txtAddress.Text)
        ' Saved inside the With block so the file holds the edit before FillList rebuilds the
        ' view.
        SaveList()
      End With
      FillList()
    Else
      MsgBox("Trying to update an unknown item")
    End If
  End Sub
  
  Private Sub RegisterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegisterToolStripMenuItem.Click
    Dim f As New frmReg("YLND2", ProgName)
    f.ShowDialog()
    
    CheckReg()
    If Registered Then cLog.LogEvent("Registered to " & RegName)
  End Sub
  
  Private Sub CheckReg()
    ' The globals are reset first, so any failure below leaves the program unregistered.
    RegName = ""
    RegSerial = ""
    Registered = False
    Try
      RegName = cDecrypt.DecryptWithUnwrapW(cSettings.sGet("RegName", ""))
      RegSerial = cDecrypt.DecryptWithUnwrapW(cSettings.sGet("RegSer", ""))
    Catch ex As Exception
      cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
    End Try
    
    ' A separate Try block means a failed decrypt still runs the check, using whatever values were
    ' read.
    Try
      If cReg.PassedReg("YLND2", RegName, RegSerial) Then
        Registered = True
      End If
    Catch ex As Exception
      cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
    End Try
    ' The title is refreshed on every check, so registering from the menu shows at once.
    UpdateWindowTitle()
  End Sub
  
  Private Sub UpdateWindowTitle()
    'set the form up
    Text = "yLend2 by Tallgrass Apps"
    If Registered Then Text &= " (Registered Version)" Else Text &= " (Unregistered Version)"
  End Sub

  Private Sub CheckForBetaUpdateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForBetaUpdateToolStripMenuItem.Click
    CheckForUpdate(False, True)
  End Sub
End Class
